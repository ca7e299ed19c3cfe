' Builds a systems peak loads report and drives how reports are bound, shown and exported.
' createTPDPeakLoadsReport reads system zones and airside data from the open tpdDoc and adds
' details from the linked TBD and T3D documents. It pushes the resulting rows into data sources
' and the labels and flags into parameters. ApplyChanges later binds those shared DataSourcesField
' and ParametersField collections to ReportViewer, using an RDLC definition found by resource
' name. When the background generation worker finishes, exported files are opened, or the viewer
' is shown. Helpers cover resource strings, registry-based language choice, report text
' localization, band headers, percentile unit conversion and XML export.
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Win32
Imports System.Threading
Imports CYDAFEN.Controls.SaveForms
Imports CYDAFEN.Controls

Imports System.Data.OleDb


Imports System.Drawing.Printing

Imports CYDAFEN.ReportGenerator.reportEnums

Imports CYDAFEN.ReportGenerator.Data
Imports CYDAFEN.ReportGenerator.Components

Imports TAS3D
Imports TBD
Imports TPD
Imports TSD
Imports TasConv
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.DateAndTime
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components

Partial Public Module reportGlobals

    ''' <summary>
    ''' createTPDPeakLoadsReport converts this to rptTPDPeakLoadOptions, so it must hold an instance
    ''' of that type before generation starts, or the conversion throws InvalidCastException.
    ''' </summary>
    Public optionsObject As Object

    ''' <summary>
    ''' Gathers every data source and parameter for the peak loads report, in sequence: zone loads,
    ''' then TBD and T3D details, then airside components and summaries, then labels and units. It
    ''' renders nothing itself; ApplyChanges does that later.
    ''' </summary>
    Private Sub createTPDPeakLoadsReport(genThread As BackgroundWorker)
        Dim tpdOpened = False

        If tpdDoc Is Nothing Then
            tpdOpened = True
            Throw New NotImplementedException
        End If

        Dim options As rptTPDPeakLoadOptions = optionsObject

        Dim SystemZones As List(Of Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone) = TPDPeakLoads.GetSystemZones(tpdDoc)

        ' When IncludedSystemZones is Nothing, every zone is kept; an empty list removes them all.
        ' Zones are matched by Name equality.
        If options.IncludedSystemZones IsNot Nothing Then
            Dim ExcludedZones As New List(Of Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone)
            For Each zone In SystemZones
                If options.IncludedSystemZones.Where(Function(x) x.Equals(zone.Name)).Count = 0 Then
                    ExcludedZones.Add(zone)
                End If
            Next
            ' Removal runs as a second pass because removing from SystemZones inside the For Each
            ' that enumerates it would throw InvalidOperationException.
            For Each zone In ExcludedZones
                SystemZones.Remove(zone)
            Next
        End If

        Dim PeakLoads = TPDPeakLoads.GetPeakZoneLoads(SystemZones)

        Dim ReportObjs = TPDPeakLoads.ConvertPeakLoadToReportObjects(PeakLoads)
        Dim t3dPath As String
        Dim tmyFilePath As String

        Dim tbdPath As String = TPDPeakLoads.GetTBDPath(tpdDoc)
        t3dPath = Nothing
        tmyFilePath = Nothing
        ' Set when the TBD file is missing, so that only one missing-file message is shown: the
        ' T3D path comes from the TBD document and can't be known without it.
        Dim tbdError = False

        If File.Exists(tbdPath) Then
            ' The open happens before the Try, so a failed open throws without reaching Close.
            ' Once open, the Finally closes and releases the COM object even if AddTBDInfo throws.
            Dim tbdDoc As TBDDocument = openTBDDocument(tbdPath)

            Try
                TPDPeakLoads.AddTBDInfo(tbdDoc, ReportObjs)
                t3dPath = tbdDoc.Building.path3DFile
                ' If the TBD file is missing, both paths stay Nothing. The WeatherYear and T3DPath
                ' parameters then receive Nothing.
                tmyFilePath = tbdDoc.Building.GetWeatherYear.name
            Finally
                tbdDoc.close()
                CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
            End Try
        Else
            MessageBox.Show(RM.GetString("TBDFileNotFoundSomeInfoMissing"))
            tbdError = True
        End If

        If options.StoreyNames Then


            ' File.Exists returns False for a Nothing path, so a missing TBD file skips the T3D
            ' step without an extra error.
            If File.Exists(t3dPath) Then


                Dim t3dDoc As T3DDocument = openT3DDocument(t3dPath)

                Try
                    TPDPeakLoads.AddT3DInfo(t3dDoc, ReportObjs)
                Finally
                    t3dDoc.Close()
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(t3dDoc)
                End Try

            ElseIf Not tbdError Then
                MessageBox.Show(RM.GetString("Tas3DFileNotFoundSomeInformationWillBeMissingFromTheReport"))

            End If
        End If

        ' Zone rows are added only after the TBD and T3D passes, so each object already carries
        ' the added information when it is handed over.
        AddDataSource("ZoneLoadResults")

        For Each rptObj In ReportObjs
            AddDataSourceItem(1, rptObj)
        Next

        Dim AirsideSystemObjs = TPDPeakLoads.GetAirsideSystemInformation(tpdDoc)

        ''For first pass only groups peak loads for including airside diagrams with valid data
        Dim AirsideSystemObjsGrouped = AirsideSystemObjs.Where(Function(x) x.ContainsResults)

        AddDataSource("AirsideComponentResults")

        For Each rptObj In AirsideSystemObjsGrouped
            AddDataSourceItem(2, rptObj)
        Next

        ' The summaries source is created even when AirsideDiagrams is off, so the report always
        ' finds it, empty in that case.
        AddDataSource("AirsideSystemSummaries")

        If options.AirsideDiagrams Then
            Dim AirsideSystemSummaries = TPDPeakLoads.GetAirsideSystemSummaries(tpdDoc)

            For Each rptObj In AirsideSystemSummaries
                AddDataSourceItem(3, rptObj)
            Next

        End If

        Dim tpdPath As String = Nothing

        Try
            ' If the path can't be read, the FilePath parameter is an empty string rather than the
            ' report failing.
            tpdPath = tpdDoc.GetPathName()
        Catch ex As Exception
            tpdPath = ""
        End Try

        Dim converter = New TasConverter


        Dim dollar As Single = converter.GetValueByValue(2000, 211, 1, 0)

        Dim tsdPath As String = ""

        ' Only the first TSD entry, at index 1, is used. With no entries, TSDPath is an empty
        ' string.
        If tpdDoc.EnergyCentre.GetTSDDataCount > 0 Then

            tsdPath = tpdDoc.EnergyCentre.GetTSDData(1).TSDPath

        End If

        AddParameter("FilePath", tpdPath)
        AddParameter("TasVersion", TasVersion.TasVersionString)
        AddParameter("ReportTitle", "Tas Systems Peak Loads Report")

        AddParameter("ZoneSectionTitleCooling", "Cooling")
        AddParameter("ZoneSectionTitleHeating", "Heating")
        AddParameter("WeatherYear", tmyFilePath)

        AddParameter("AirsideComponentSectionTitle", "Airside Components")
        AddParameter("AirsideSystemSectionTitle", "Airside System Schematics")

        AddParameter("SysNameLabel", "Name")
        AddParameter("SysDescriptionLabel", "Description")

        AddParameter("includeAirsideSchematics", options.AirsideDiagrams)
        AddParameter("ReportGeneratedDate", Date.Now.ToString("yyyy/MM/dd HH:mm"))
        AddParameter("T3DPath", t3dPath)
        AddParameter("TBDPath", tbdPath)
        AddParameter("TSDPath", tsdPath)
        ' Unit labels are rendered as strings by the converter at run time, so the report shows
        ' whichever units the converter is set to.
        AddParameter("AreaUnit", converter.GetUnitString(converter.GetUnitMeasure(81, -1)))
        AddParameter("LoadUnit", converter.GetUnitString(converter.GetUnitMeasure(53, -1)))
        AddParameter("FlowUnit", converter.GetUnitString(converter.GetUnitMeasure(153, -1)))
        AddParameter("TemperatureUnit", converter.GetUnitString(converter.GetUnitMeasure(21, -1)))

        AddParameter("ZoneName", RM.GetString("ZoneName"))
        AddParameter("Storey", RM.GetString("Storey"))

        AddParameter("SystemName", RM.GetString("SystemName"))

        AddParameter("Area", RM.GetString("CBDM_Area"))
        AddParameter("Volume", RM.GetString("System_Volume"))

        AddParameter("Sensible", RM.GetString("Sensible"))
        AddParameter("Latent", RM.GetString("Latent"))
        AddParameter("Total", RM.GetString("Total"))

        AddParameter("SupplyTemperature", RM.GetString("SupplyTemperature"))
        AddParameter("ZoneTemperature", RM.GetString("ZoneTemperature"))
        AddParameter("FlowRate", RM.GetString("FlowRate"))

        AddParameter("Day", RM.GetString("Day"))
        AddParameter("Hour", RM.GetString("F_ReportHour"))

        AddParameter("Component", RM.GetString("ComponentName"))

        AddParameter("HeatingSensible", RM.GetString("HeatingSensible"))

        AddParameter("HeatingDay", RM.GetString("HeatingDay"))
        AddParameter("HeatingHour", RM.GetString("HeatingHour"))

        AddParameter("CoolingSensible", RM.GetString("CoolingSensible"))
        AddParameter("CoolingLatent", RM.GetString("CoolingLatent"))

        AddParameter("TotalCooling", RM.GetString("TotalCooling"))

        AddParameter("CoolingDay", RM.GetString("CoolingDay"))
        AddParameter("CoolingHour", RM.GetString("CoolingHour"))

        AddParameter("VolumeUnit", converter.GetUnitString(converter.GetUnitMeasure(82, -1)))

        AddParameter("AirsideSystem", RM.GetString("AirsideSystem"))

        AddParameter("LabelWeatherYear", RM.GetString("WeatherYear"))
        AddParameter("Method", RM.GetString("System_CalcMethod"))
        AddParameter("LabelTas3DFile", RM.GetString("Tas3DFile"))
        AddParameter("LabelTBDFile", RM.GetString("TBDFile"))
        AddParameter("LabelTSDFile", RM.GetString("TSDFile"))

        AddParameter("DynamicSimulation", RM.GetString("DynamicSimulation"))

        AddParameter("ShowZoneCoolingSection", options.ZoneComponentCooling)
        AddParameter("ShowZoneHeatingSection", options.ZoneComponentHeating)
        ' The section is shown only when the option is on and at least one airside system has
        ' results; otherwise it would appear empty.
        AddParameter("ShowAirsideComponentSection", options.AirsideComponents AndAlso AirsideSystemObjsGrouped.Count > 0)


        AddParameter("ShowStoreyNames", options.StoreyNames)

        If tpdOpened Then
            tpdDoc.Close()
            Marshal.ReleaseComObject(tpdDoc)
        End If

    End Sub

    ''' <summary>
    ''' Open returns False on failure, and that is turned into an exception so callers never receive
    ''' an unopened document.
    ''' </summary>
    Private Function openT3DDocument(t3dPath As String) As T3DDocument
        Dim t3dDoc = New T3DDocumentClass

        If Not t3dDoc.Open(t3dPath) Then
            Throw New Exception("Failed to open T3D document")
        End If

        Return t3dDoc
    End Function

    ''' <summary>
    ''' openReadOnly returns 0 on failure. The result is typed Object, and the caller assigns it to
    ''' a TBDDocument variable.
    ''' </summary>
    Private Function openTBDDocument(tbdPath As String) As Object

        Dim tbdDoc = New TBDDocumentClass

        If tbdDoc.openReadOnly(tbdPath) = 0 Then
            Throw New Exception("Failed to open TBD document")
        End If

        Return tbdDoc

    End Function

    ''' <summary>
    ''' Builds a band column header for a frequency report. For example, with StartValue 10,
    ''' EndValue 30, Band 5 and GreaterThan: v = 5 gives "x ≤ 10", v = 30 gives "30 &lt; x", and v =
    ''' 15 gives "15 &lt; x ≤ 20". With the other comparison type, op1 and op2 swap, so v = 15 gives
    ''' "15 ≤ x &lt; 20".
    ''' </summary>
    Private Function DetermineHeader(v As Double, opts As TPDFrequencyReportOptions) As String
        Dim op1 = CStr(IIf(opts.ComparisonType = TPDComparisonType.GreaterThan, "<", "≤"))
        Dim op2 = CStr(IIf(opts.ComparisonType = TPDComparisonType.GreaterThan, "≤", "<"))

        Dim bands As Integer = CInt(Math.Ceiling((opts.EndValue - opts.StartValue) / opts.Band))

        Dim str As String = Nothing

        If opts.FrequencyType = TPDFrequencyReportType.FrequencyHours Then
            ' The first band is passed as StartValue minus Band, which marks it as the open lower
            ' band. EndValue marks the open upper band; every other value is a closed band.
            If v = opts.StartValue - opts.Band Then
                str = String.Format("x {0} {1}", op2, v + opts.Band)
            ElseIf v = opts.EndValue Then
                str = String.Format("{0} {1} x", v, op1)
            Else
                str = String.Format("{0} {1} x {2} {3}", v, op1, op2, v + opts.Band)
            End If
        Else
            ' Reports that are not FrequencyHours get a single threshold header, such as "x > 15",
            ' instead of a range.
            Dim op = CStr(IIf(opts.ComparisonType = TPDComparisonType.GreaterThan, ">", "≥"))
            str = String.Format("x {0} {1}", op, v)
        End If

        Return str
    End Function


    ''' <summary>
    ''' Binds the report the simpler way: it sets the embedded resource name only when GetRDLCString
    ''' returns a value, then adds the shared data sources and parameters. Parameter errors go only
    ''' to the console, and anything else is shown in a message box.
    ''' </summary>
    Public Sub ApplyChangesold()
        Try
            ClearViewer()
            ReportViewer.LocalReport.DataSources.Clear()

            Dim rdlcString As String = GetRDLCString()
            If rdlcString IsNot Nothing Then
                ReportViewer.LocalReport.ReportEmbeddedResource = rdlcString
            End If

            For Each ds As ReportDataSource In DataSourcesField
                ReportViewer.LocalReport.DataSources.Add(ds)
            Next

            Try
                ReportViewer.LocalReport.SetParameters(ParametersField)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the RDLC definition, binds DataSourcesField and ParametersField, and refreshes the
    ''' viewer. Viewer calls are marshalled with Invoke when made from another thread.
    ''' </summary>
    Public Sub ApplyChanges()
        'use viewer

        Try
            If ReportViewer IsNot Nothing AndAlso ReportViewer.Created AndAlso Not ReportViewer.IsDisposed Then

                If ReportViewer.InvokeRequired Then
                    ReportViewer.Invoke(Sub()
                                            ' Reset clears any earlier report state before display
                                            ' mode and zoom are set, so a previous definition or
                                            ' data can't carry over.
                                            ReportViewer.Reset()
                                            ReportViewer.SetDisplayMode(DisplayMode.PrintLayout) '// Set DisplayMode
                                            ReportViewer.ZoomMode = ZoomMode.FullPage
                                        End Sub)
                Else
                    ReportViewer.Reset()
                    ReportViewer.SetDisplayMode(DisplayMode.PrintLayout) '// Set DisplayMode
                    ReportViewer.ZoomMode = ZoomMode.FullPage
                End If

            End If

            ReportViewer.ProcessingMode = ProcessingMode.Local

            With ReportViewer.LocalReport
                .EnableExternalImages = True
                .DataSources.Clear()

                Dim rdlcString As String = GetRDLCString()

                'check we haven't already embedded a report definition
                Dim alreadyLoaded As Boolean = False
                If Not String.IsNullOrEmpty(rdlcString) Then
                    Dim asm As Assembly = Assembly.GetExecutingAssembly

                    ' Using the full manifest reference you should be able to retrieve just the embedded stream, 
                    ' use the Try/Catch to provide a minimal level of error checking
                    Dim embeddedStream As IO.Stream = Nothing
                    Try
                        embeddedStream = asm.GetManifestResourceStream(rdlcString)
                    Catch ex As Exception
                        embeddedStream = Nothing
                    End Try

                    If Not embeddedStream Is Nothing Then
                        ' When the executing assembly holds the resource, only its name is set,
                        ' and the LocalReport loads it by that name.
                        .ReportEmbeddedResource = rdlcString
                    Else
                        ' If necessary iterate the assemblies that are currently loaded in the application domain
                        ' so that you can search all of the embedded resources in those assemblies 
                        ' (for example, from a references a class library). A system assembly will also work.
                        Dim myStream As IO.Stream = Nothing
                        ' Otherwise every loaded assembly is searched, and the first stream found
                        ' is loaded directly as the definition.
                        For Each asmInDomain As Assembly In AppDomain.CurrentDomain.GetAssemblies
                            Try
                                ' Get the resources for the assembly if they exist
                                Dim sResources() As String = asmInDomain.GetManifestResourceNames
                                ' Does the resource() contain the rdlcString string
                                If Not sResources Is Nothing AndAlso sResources.Contains(rdlcString) Then
                                    myStream = asmInDomain.GetManifestResourceStream(rdlcString)
                                    If Not myStream Is Nothing Then
                                        ' Jump out if we find it
                                        Exit For
                                    End If
                                End If
                            Catch ex As Exception
                                'do nothing (failed to obtain list of resource files)
                            End Try
                        Next

                        If Not myStream Is Nothing Then
                            Using myStream  'ensure stream resource is released
                                ' Cache of the externally loaded stream is not managed by the LocalReport
                                ' If you update the stream the LocalReport will not notice the changes 
                                ' the LocalReport maintains a cached version of the stream once it is loaded

                                .ReportEmbeddedResource = Nothing  'clear intially to ensure the system loads correctly
                                .LoadReportDefinition(myStream)
                                ' ReportEmbeddedResource is Nothing on this path, so this flag is
                                ' what lets the final check see that a definition was loaded.
                                alreadyLoaded = True
                            End Using
                        Else
                            Throw New InvalidOperationException("Couldn't load rdlc definition.")
                        End If
                    End If
                End If

                For Each ds As ReportDataSource In DataSourcesField
                    .DataSources.Add(ds)
                Next

                Try
                    ' Parameter errors are only logged, so the report still renders with whatever
                    ' parameters were accepted.
                    .SetParameters(ParametersField)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try

                ' Throws when GetRDLCString returned an empty name and nothing was loaded, because
                ' there is then no definition to render.
                If String.IsNullOrEmpty(.ReportEmbeddedResource) AndAlso Not alreadyLoaded Then
                    Throw New InvalidOperationException("The report definition was not set. Check the RDLC resource name & Build Action.")
                End If
            End With


            If ReportViewer IsNot Nothing AndAlso ReportViewer.Created AndAlso Not ReportViewer.IsDisposed Then

                If ReportViewer.InvokeRequired Then
                    ' RefreshReport runs only when the viewer exists, has been created and isn't
                    ' disposed, on the UI thread when needed.
                    ReportViewer.Invoke(Sub() ReportViewer.RefreshReport())
                Else
                    ReportViewer.RefreshReport()
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub genThread_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) _
        Handles genThread.ProgressChanged
        ' Values over 100 are ignored, and any exception from setting the bar, such as a value
        ' below its Minimum, is swallowed so progress never ends generation.
        If frm IsNot Nothing Then
            Try
                If e.ProgressPercentage <= 100 Then
                    frm.progBar.Value = e.ProgressPercentage
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub genThread_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) _
        Handles genThread.RunWorkerCompleted
        Try
            ' A cancelled run skips both output handling and the view path, and just closes the
            ' host form.
            If Not e.Cancelled Then
                Select Case OutputField
                    Case OutputType.XLS, OutputType.PDF

                        ' TryOpenFile is checked first, so an output file that can't be opened is
                        ' reported as an error before any viewer is launched.
                        If Not CYDAFEN.Controls.FileAccess.TryOpenFile(OutputPath) Then
                            Throw New Exception(RM.GetString("CouldNotOpenFile") & " " & OutputPath)
                        End If

                        ' Opened with the system's viewer where there is one; without, the file stays written.
                        Try
                            Process.Start(OutputPath)
                        Catch ex As System.ComponentModel.Win32Exception
                        End Try

                    Case OutputType.View
                        ' The report is bound here, and ShowReport then calls ApplyChanges again
                        ' after main has been placed into frm.
                        ApplyChanges()
                        main.SetActive()
                        main.rvwMain.Reset()

                        frm.Controls.Clear()
                        frm.Controls.Add(main)
                        main.Dock = DockStyle.Fill

                        ShowReport()
                End Select
            Else
                If frm IsNot Nothing Then
                    frm.Close()
                End If
            End If

            ' For exports, the host form is completed and closed, with OK when the report was written (Launch returns True), while View keeps it open.
            If frm IsNot Nothing AndAlso OutputField <> OutputType.View Then
                frm.CompleteEvent()
                If frm IsNot Nothing Then
                    frm.DialogResult = If(e.Cancelled, DialogResult.Cancel, DialogResult.OK)
                    frm.Close()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps ApplyChanges so that any exception escaping it is shown in a message box instead of
    ''' propagating to the caller.
    ''' </summary>
    Public Sub ShowReport()
        Try
            ApplyChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the text of report items using resource strings, then loads the edited XML as the
    ''' viewer's definition. It reads the same embedded resource named by GetRDLCString.
    ''' </summary>
    Private Sub LocalizeReport(ByRef rViewer As ReportViewer)
        Dim doc As New Xml.XmlDocument
        Dim rdlcString As IO.Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream(GetRDLCString())
        Dim reader As New IO.StreamReader(rdlcString)

        Try
            doc.LoadXml(reader.ReadToEnd)
        Catch ex As Xml.XmlException
            ' If the RDLC isn't well-formed XML, the method returns and leaves the viewer's
            ' definition unchanged.
            Return
        End Try

        Dim nsmgr As New System.Xml.XmlNamespaceManager(doc.NameTable)
        ' Nodes are matched only in the report definition namespace registered as nm, with LocID
        ' taken from the namespace registered as rd.
        nsmgr.AddNamespace("nm", "http://schemas.microsoft.com/sqlserver/reporting/2005/01/reportdefinition")
        nsmgr.AddNamespace("rd", "http://schemas.microsoft.com/SQLServer/reporting/reportdesigner")

        ''hardcode english language;
        Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.GetCultureInfo("en-GB")

        Dim props As String() = New String() {"Value", "ToolTip", "Label"}
        Dim i As Integer = 0
        Dim Prop As String

        For i = 0 To props.Length - 1
            Prop = props(i)

            'puts all Value,ToolTip,Label nodes with attribute LocID in a list and goes thru list
            For Each node As Xml.XmlNode In doc.DocumentElement.SelectNodes(String.Format("//nm:{0}[@rd:LocID]", Prop), nsmgr)

                Dim OldText As String = node.InnerText

                ' Text starting with "=" is an expression and is left as is. Empty text is
                ' localized as well.
                If String.IsNullOrEmpty(OldText) OrElse Not OldText.StartsWith("=") Then

                    Try
                        Dim newtext As String = RM.GetString(node.Attributes("rd:LocID").Value)

                        ' When the resource lookup gives nothing, the original text is kept.
                        If Not String.IsNullOrEmpty(newtext) Then

                            node.InnerText = newtext

                        End If
                    Catch exp As InvalidCastException
                        'leave node alone
                    End Try
                End If

            Next
        Next

        ' ReportPath is cleared so the definition loaded from the edited XML is the one used.
        rViewer.LocalReport.ReportPath = String.Empty

        Using r As New IO.StringReader(doc.DocumentElement.OuterXml())
            rViewer.LocalReport.LoadReportDefinition(r)
        End Using

    End Sub

    ''' <summary>
    ''' Computes the culture name once and caches it in LangString. Later calls return the cached
    ''' value without reading the registry.
    ''' </summary>
    Public Function OurLanguage() As String
        If String.IsNullOrEmpty(LangString) Then

            Dim charSetToUse As Integer = 0
            ' CreateSubKey opens the key, creating it if absent. A missing Language value reads as
            ' 0 and falls through to en-GB.
            Dim regLanguage As RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\CYDAFEN\TasManager\Language")
            If regLanguage IsNot Nothing Then
                charSetToUse = CInt(regLanguage.GetValue("Language", 0))
                regLanguage.Close()
            End If

            ' Only the low byte selects the culture. For example, &H107 And 255 gives 7, which
            ' selects de-DE; any byte not listed gives en-GB.
            Select Case charSetToUse And 255
                Case &H4 : LangString = "zh-CHS"
                Case &H9 : LangString = "en-GB"
                Case &H7 : LangString = "de-DE"
                Case &H19 : LangString = "ru-RU"
                Case &H10 : LangString = "it-IT"
                Case Else : LangString = "en-GB"
            End Select
        End If

        Return LangString
    End Function

    ''' <summary>
    ''' Single access point for the application's resource strings, used across this module for
    ''' labels and messages.
    ''' </summary>
    Public ReadOnly Property RM As System.Resources.ResourceManager
        Get
            Return My.Resources.Resources.ResourceManager
        End Get
    End Property

    ''' <summary>
    ''' Looks up a format string by resource name and fills {0}; for example, a resource text "Open
    ''' {0}" with "a.tpd" gives "Open a.tpd".
    ''' </summary>
    Public Function FmtStr(ByVal ResourceString As String, ByVal InsertString1 As String) As String
        Return String.Format(RM.GetString(ResourceString), InsertString1)
    End Function

    Public Function FmtStr(ByVal ResourceString As String, ByVal InsertString1 As String, ByVal InsertString2 As String) As String
        Return String.Format(RM.GetString(ResourceString), InsertString1, InsertString2)
    End Function


    ''' <summary>
    ''' Converts a SI value based objPercentileLoads to the values set by TuConvUnit.
    ''' </summary>
    ''' <param name="_resultsobject">The SI value objPercentileLoads object that will be modified.</param>
    ''' <param name="TuConvUnit">The TasUnit object that specifies the unit to convert to.</param>
    ''' <remarks>This method affects the objPercentileLoads object passed in when the method is called.</remarks>
    Public Sub UnitConverterForPercentileLoads(ByRef _resultsobject As objPercentileLoads, ByRef TuConvUnit As TasUnit)
        ' The one TasUnit is reused for all ten fields, so each value is set as SI and read back
        ' before the next. Afterwards, the unit's SI value is that of The10Percentile.
        With _resultsobject
            TuConvUnit.SetSIVal(.The100Percentile)
            .The100Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The90Percentile)
            .The90Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The80Percentile)
            .The80Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The70Percentile)
            .The70Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The60Percentile)
            .The60Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The50Percentile)
            .The50Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The40Percentile)
            .The40Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The30Percentile)
            .The30Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The20Percentile)
            .The20Percentile = TuConvUnit.GetDisplayVal()
            TuConvUnit.SetSIVal(.The10Percentile)
            .The10Percentile = TuConvUnit.GetDisplayVal()
        End With
    End Sub

    ''' <summary>
    ''' Serializes _XMLItem as XML under a root named _XMLItemTypeString, in a "Report XMLs" folder
    ''' beside filepath. Any failure shows an error message and returns False.
    ''' </summary>
    Public Function CreateXML(ByVal _XMLItem As Object, ByVal _XMLItemType As System.Type, ByVal _XMLItemTypeString As String, ByVal filepath As String, ByVal ShortHandName As String, ByVal originalFileExtension As String) As Boolean
        Try
            ' The check ignores case. A path of "unsaved file" writes nothing and still returns
            ' True.
            If Not filepath.ToLowerInvariant.Equals("unsaved file") Then

                ' A path with no separator gives -1 here; Substring then throws, which lands in
                ' the Catch and returns False.
                Dim lastslash As Integer = filepath.Replace("/", "\").LastIndexOf("\")
                ' For C:\Proj\model.tpd with originalFileExtension ".tpd" and ShortHandName
                ' "_PL.xml", the folder is C:\Proj\Report XMLs and the file is model_PL.xml.
                Dim filefolderString As String = filepath.Replace("/", "\").Substring(0, lastslash).Insert(lastslash, "\Report XMLs")

                ' Replace changes every occurrence of originalFileExtension in the name, not only
                ' the trailing one.
                Dim filenameString As String = filepath.Replace("\", "/").Split("/").Last.Replace(originalFileExtension, ShortHandName)

                If Not My.Computer.FileSystem.DirectoryExists(filefolderString) Then
                    My.Computer.FileSystem.CreateDirectory(filefolderString)
                End If

                Dim FileString As String = filefolderString.Insert(filefolderString.Length, "\" + filenameString)
                ' An existing file of the same name is overwritten, because StreamWriter opens the
                ' path for writing without appending.
                Using sw As New StreamWriter(FileString)
                    Dim Xs As New XmlSerializer(_XMLItemType, New XmlRootAttribute(_XMLItemTypeString))
                    Xs.Serialize(sw, _XMLItem)
                    sw.Close()
                End Using
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(RM.GetString("Reports_XMLError"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
