''' <summary>
''' Holds one calculation's name, description, weather year name and its list of objCBDMResult
''' entries, plus the TAS3D document passed to the constructor. getReportObjects flattens the zone
''' surface properties of every result into a single list for reporting. closeT3Ddocument releases
''' that COM document once the caller is done with it.
''' </summary>
Public Class objCBDMCalc
    Protected calcNameField As String = Nothing
    Protected calcDescriptionField As String = Nothing

    Public ReadOnly Property T3DDocument As TAS3D.T3DDocument

    Public Property WeatherYearName As String

    Public Property results As New List(Of objCBDMResult)

    ''' <summary>
    ''' We need a way to pass information into the result to set up all class variables of objCBDMResult correctly
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    Public Sub New(parentDoc As TAS3D.T3DDocument)
        MyBase.New()
        ' Assigns the backing field of the read-only auto-property, because the property itself
        ' has no setter.
        Me._T3DDocument = parentDoc
    End Sub

    Public ReadOnly Property Name
        Get
            Return calcNameField
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return calcDescriptionField
        End Get
    End Property

    Public Sub closeT3Ddocument()
        ' Skipped when the parameterless constructor was used, since the document is then never
        ' set.
        If T3DDocument IsNot Nothing Then Controls.FileAccess.ClearCOMObject(T3DDocument)
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Items keep the order of results and then the order within each result, and duplicates are
    ''' not removed.
    ''' </summary>
    Public Function getReportObjects() As List(Of objZoneSurfaceProperties)
        Dim tmpList As New List(Of objZoneSurfaceProperties)
        For Each result As objCBDMResult In results
            For Each item In result.zoneSurfaceProperties
                tmpList.Add(item)
            Next
        Next

        Return tmpList
    End Function
End Class
