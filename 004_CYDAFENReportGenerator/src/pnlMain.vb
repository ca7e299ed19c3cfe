' Hosts the rvwMain report viewer and passes report loading, parameter, report-type and export
' requests on to the shared reportGlobals module. Construction ends with SetActive, which clears
' reportGlobals and records this panel as its main, so the panel last constructed or activated is
' the one recorded there. Both export methods call ApplyChanges before exporting. When focus or
' the mouse leaves, the viewer's display mode and zoom are written to the per-user registry.
Imports Microsoft.Reporting.WinForms

Public Class pnlMain

    Public Sub New()

        InitializeComponent()
        SetActive()

    End Sub

    Public ReadOnly Property ReportViewer As ReportViewer
        Get
            Return rvwMain
        End Get
    End Property

    Public Sub SetActive()

        reportGlobals.Clear()
        reportGlobals.main = Me

    End Sub

#Region "Loading/Unloading "
    Public Sub ClearDataSources()
        reportGlobals.ClearDataSources()
    End Sub

    Public Sub ClearParameters()
        reportGlobals.ClearParameters()
    End Sub
    Public Sub ShowReport()
        reportGlobals.ShowReport()
    End Sub
    Public Sub SetReportType(type As ReportType)
        reportGlobals.SetReportType(type)
    End Sub

#End Region
#Region "Export"
    Public Sub ExportReportAsPDF(path As String, portrait As Boolean)
        reportGlobals.ApplyChanges()
        Dim layout As PDFReportLayoutType
        layout = PDFReportLayoutType.Portrait
        ' Portrait is the default, and False switches it to Landscape; for example,
        ' ExportReportAsPDF(path, False) passes PDFReportLayoutType.Landscape.
        If Not portrait Then layout = PDFReportLayoutType.Landscape

        reportGlobals.ExportReportAsPDF(path, layout)
    End Sub

    Public Sub ExportReportAsXLS(path As String)
        reportGlobals.ApplyChanges()
        reportGlobals.ExportReportAsXLS(path)
    End Sub

#End Region

    Public Sub AddDataSource(name As String)
        reportGlobals.AddDataSource(name)
    End Sub

    Public Sub AddDataSourceItem(dsIndex As Integer, item As Object)
        reportGlobals.AddDataSourceItem(dsIndex, item)
    End Sub

    Public Sub AddParameter(name As String, value As String)
        reportGlobals.AddParameter(name, value)
    End Sub

    ''' <summary>
    ''' Runs on both Leave and MouseLeave, so the three registry values are rewritten each time the
    ''' pointer leaves the panel. The display mode is read by reflection from ReportViewer's
    ''' non-public instance field, looked up by the exact name m_viewMode.
    ''' </summary>
    Private Sub pnlMain_Leave(sender As Object, e As EventArgs) Handles Me.Leave, Me.MouseLeave

        'Save zooming as registry keys
        Dim viewMode As DisplayMode = CType(GetType(ReportViewer).GetField("m_viewMode", Reflection.BindingFlags.NonPublic _
                                               Or Reflection.BindingFlags.Instance).GetValue(Me.ReportViewer), DisplayMode)

        Application.UserAppDataRegistry.SetValue("DisplayMode", viewMode)
        Application.UserAppDataRegistry.SetValue("ZoomMode", ReportViewer.ZoomMode)
        Application.UserAppDataRegistry.SetValue("ZoomPercent", ReportViewer.ZoomPercent)

        Console.WriteLine(viewMode.ToString & " " & ReportViewer.ZoomMode.ToString & " " & ReportViewer.ZoomPercent.ToString)

    End Sub

    Public Sub refreshReportView()
        rvwMain.RefreshReport()
    End Sub
End Class
