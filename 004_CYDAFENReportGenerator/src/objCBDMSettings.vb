' Keeps one shared set of report options: labels, file names, the time fraction, the automatic
' image option, the TBD generator and the 3D document. It also keeps the list of calculations
' whose results were added. GetSettings creates the single instance on first use and returns that
' same instance on every later call, so every caller reads and writes the same fields.
Imports TAS3D

Public Class objCBDMSettings

    Private Shared userSettingsField As objCBDMSettings
    Private resultsListField As New List(Of objCBDMCalc)
    Private Sub New()

    End Sub
    ''' <summary>
    ''' The constructor is private, so this is the only way to get an instance.
    ''' </summary>
    Public Shared Function GetSettings() As objCBDMSettings
        If (userSettingsField Is Nothing) Then
            userSettingsField = New objCBDMSettings()
        End If
        Return userSettingsField
    End Function

    Public T3DNameLabel_Field As String = "", T3DFileName_Field As String = "", DateCreatedLabel_Field As String = "", DateCreated_Field As String = "", WeatherFileNameLabel_Field As String = "", WeatherFileName_Field As String = "", ProjectDetailsTitle_Field As String = "", FilePath_Field As String = "", ReportName_Field As String = ""
    Public TimeFraction As Double ' The fraction of the day used to indicate what time the calculation was made for
    Public AutomaticImageOption As Controls.TasDrawZones.ZoneResultDisplays = Nothing
    Public tbdGen As CYDAFEN.ReportGenerator.objTBDGen = Nothing
    Public t3dDoc As T3DDocument
    Public IsRunningStandalone As Boolean = False

    Public ReadOnly Property resultsList As List(Of objCBDMCalc)
        Get
            Return resultsListField
        End Get
    End Property

    Public Sub clearResults()
        ' Replaces the list rather than emptying it, so a list taken earlier from resultsList
        ' keeps its old contents.
        resultsListField = New List(Of objCBDMCalc)
    End Sub

    Public Sub addResult(result As objCBDMResult)
        ' Stores the result's parent calculation, not the result itself. objCBDMCalc does not
        ' override Equals, so Contains compares references and each calculation object is listed
        ' once.
        If Not resultsListField.Contains(result.myCalcObj) Then resultsListField.Add(result.myCalcObj)
    End Sub
End Class
