' Gathers the peak heating sensible, cooling sensible and cooling latent loads of one airside
' system component and flattens them into report values. The constructor records the system and
' component names and may file a first load, and AddLoad files each later one into a slot chosen
' by heating or cooling and by load type. The rpt properties read those slots and give -1 when a
' slot is empty. The combined cooling peak is rebuilt on every read by summing the sensible and
' latent hourly series, and the DuringPeak properties read each series at that combined peak hour.
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide

Public Class objAirsideSystemComponentPeakLoad

    Public ReadOnly Property AirsideSystemName As String
    Public ReadOnly Property ComponentName As String
    Public ReadOnly Property PeakHeatingSensible As PeakLoad
    Public ReadOnly Property PeakCoolingSensible As PeakLoad
    Public ReadOnly Property PeakCoolingLatent As PeakLoad
    Public Property SystemDiagramPath As String

    ''' <summary>
    ''' A load passed here goes through AddLoad, so it lands in the same slot it would if it were
    ''' added later.
    ''' </summary>
    Public Sub New(SystemComponent As SystemComponent, Optional load As PeakLoad = Nothing)
        _AirsideSystemName = SystemComponent.GetSystem().Name
        _ComponentName = SystemComponent.Name

        If load IsNot Nothing Then
            Me.AddLoad(load)
        End If
    End Sub

    ''' <summary>
    ''' Heating loads all go to the one heating slot whatever their Type, and a later load of the
    ''' same kind replaces the earlier one. A cooling load of type Total throws
    ''' NotImplementedException.
    ''' </summary>
    Public Sub AddLoad(load As PeakLoad)
        Select Case load.HeatingOrCooling
            Case HeatingOrCooling.Heating
                Me._PeakHeatingSensible = load
            Case HeatingOrCooling.Cooling
                Select Case load.Type
                    Case PeakLoadType.Sensible
                        Me._PeakCoolingSensible = load
                    Case PeakLoadType.Latent
                        Me._PeakCoolingLatent = load
                    Case PeakLoadType.Total
                        Throw New NotImplementedException()
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Every rpt property returns -1 when its slot is empty, so a report can be filled without
    ''' checking for Nothing.
    ''' </summary>
    Public ReadOnly Property rptPeakHeatingValue As Double
        Get
            If PeakHeatingSensible IsNot Nothing Then Return PeakHeatingSensible.Value
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakHeatingDay As Integer
        Get
            If PeakHeatingSensible IsNot Nothing Then Return PeakHeatingSensible.Day
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakHeatingHour As Integer
        Get
            If PeakHeatingSensible IsNot Nothing Then Return PeakHeatingSensible.Hour
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingSensibleValue As Double
        Get
            If PeakCoolingSensible IsNot Nothing Then Return PeakCoolingSensible.Value
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingSensibleDay As Integer
        Get
            If PeakCoolingSensible IsNot Nothing Then Return PeakCoolingSensible.Day
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingSensibleHour As Integer
        Get
            If PeakCoolingSensible IsNot Nothing Then Return PeakCoolingSensible.Hour
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingLatentValue As Double
        Get
            If PeakCoolingLatent IsNot Nothing Then Return PeakCoolingLatent.Value
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingLatentDay As Integer
        Get
            If PeakCoolingLatent IsNot Nothing Then Return PeakCoolingLatent.Day
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingLatentHour As Integer
        Get
            If PeakCoolingLatent IsNot Nothing Then Return PeakCoolingLatent.Hour
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' True once at least one of the three slots has been filled through AddLoad.
    ''' </summary>
    Public ReadOnly Property ContainsResults As Boolean

        Get
            Return Me.PeakCoolingLatent IsNot Nothing OrElse Me.PeakCoolingSensible IsNot Nothing OrElse Me.PeakHeatingSensible IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' With both cooling series present, this builds a new Total PeakLoad from their hour-by-hour
    ''' sum, and its peak hour can differ from either part: sensible {5, 3} and latent {0, 4} sum to
    ''' {5, 7}, which peaks at day 1 hour 2 even though sensible alone peaks at hour 1. With only
    ''' one series, that same object is returned, and Nothing comes back when neither is present.
    ''' </summary>
    Public ReadOnly Property SimutaneousPeakCoolingValue As PeakLoad
        Get
            If PeakCoolingSensible IsNot Nothing AndAlso PeakCoolingLatent IsNot Nothing Then

                Return New PeakLoad(HeatingOrCooling.Cooling, PeakLoadType.Total, SumDoubleArrays(PeakCoolingSensible.HourlyValues, PeakCoolingLatent.HourlyValues))

            ElseIf PeakCoolingSensible IsNot Nothing Then
                Return PeakCoolingSensible
            ElseIf PeakCoolingLatent IsNot Nothing Then
                Return PeakCoolingLatent
            Else
                Return Nothing
            End If



        End Get
    End Property
    ''' <summary>
    ''' Each access rebuilds the summed series, so these getters sum the arrays twice per read.
    ''' </summary>
    Public ReadOnly Property rptPeakCoolingTotalValue As Double
        Get
            If SimutaneousPeakCoolingValue IsNot Nothing Then Return SimutaneousPeakCoolingValue.Value
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingTotalDay As Integer
        Get
            If SimutaneousPeakCoolingValue IsNot Nothing Then Return SimutaneousPeakCoolingValue.Day
            Return -1
        End Get
    End Property
    Public ReadOnly Property rptPeakCoolingTotalHour As Integer
        Get
            If SimutaneousPeakCoolingValue IsNot Nothing Then Return SimutaneousPeakCoolingValue.Hour
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' Each reads its own series at the combined peak hour, and gives -1 when its own series is
    ''' absent.
    ''' </summary>
    Public ReadOnly Property CoolingSensibleValueDuringPeak As Double
        Get
            ' Only the combined peak's timing is used here; the value itself comes from this
            ' series alone.
            If Me.SimutaneousPeakCoolingValue Is Nothing OrElse PeakCoolingSensible Is Nothing Then Return -1
            ' Day 2 hour 7 gives hour 31 of the year, which is read at index 30 of the zero-based
            ' series.
            Dim hourInYear = (SimutaneousPeakCoolingValue.Day - 1) * 24 + SimutaneousPeakCoolingValue.Hour
            Return PeakCoolingSensible.HourlyValues(hourInYear - 1)
        End Get
    End Property
    Public ReadOnly Property CoolingLatentValueDuringPeak As Double
        Get
            If Me.SimutaneousPeakCoolingValue Is Nothing OrElse PeakCoolingLatent Is Nothing Then Return -1
            Dim hourInYear = (SimutaneousPeakCoolingValue.Day - 1) * 24 + SimutaneousPeakCoolingValue.Hour
            Return PeakCoolingLatent.HourlyValues(hourInYear - 1)
        End Get
    End Property
    ''' <summary>
    ''' Adds the two series element by element over the first array's length, so the second array
    ''' must be at least that long or indexing throws.
    ''' </summary>
    Private Function SumDoubleArrays(array1() As Double, array2() As Double) As Double()
        Dim array3() As Double
        ReDim Preserve array3(array1.Length)
        For i = 0 To array1.Length - 1
            array3(i) = array1(i) + array2(i)
        Next
        Return array3
    End Function

End Class
