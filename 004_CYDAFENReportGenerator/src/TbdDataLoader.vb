''' <summary>
''' Reads schedules, day types and an hourly day-type calendar from the TBD file named by the
''' document's TSD data, on a background thread. StartLoadingDataAsync starts LoadData, which fills
''' the public lists and array, then sets IsFinished and raises Finished on that worker thread. On
''' any early failure only LastError is set, IsFinished stays False, and Finished is not raised.
''' </summary>
Public Class TBDDataLoader
    Private tpdField As TPD.TPDDoc

    Public Property LastError As ScheduleLoaderError
    Public Property IsFinished As Boolean

    Public Event Finished()

    Public Schedules As New List(Of TBDSchedule)
    Public DayTypes As New List(Of TBDDayType)

    Public CalendarDayTypes As String()

    Public Sub New(ByVal TPDDocument As TPD.TPDDoc)
        Me.tpdField = TPDDocument
    End Sub

    Public Sub StartLoadingDataAsync()
        Dim thread As New System.Threading.Thread(AddressOf LoadData)
        thread.Start()
    End Sub

    Private Sub LoadData()
        Dim tsd As TPD.TSDData = tpdField.EnergyCentre.GetTSDData(1)

        If tsd Is Nothing Then
            LastError = ScheduleLoaderError.NoTSDData
            Return
        End If

        Dim tbdFilepath As String = tsd.TBDPath

        If Not IO.File.Exists(tbdFilepath) Then
            LastError = ScheduleLoaderError.TBDNotFound
            Return
        End If

        Dim tbdDocument As New TBD.TBDDocument
        ' A return value of 0 from openReadOnly is treated as failure.
        If tbdDocument.openReadOnly(tbdFilepath) = 0 Then
            LastError = ScheduleLoaderError.CantOpenTBD
            Return
        End If

        Dim i As Integer = 0
        Dim sched As TBD.schedule = Nothing

        ' Schedules are read from index 0 until GetSchedule returns Nothing.
        Do
            sched = tbdDocument.Building.GetSchedule(i)
            If sched Is Nothing Then Exit Do
            Schedules.Add(New TBDSchedule(sched))
            i += 1
        Loop

        Dim calendar As TBD.Calendar = tbdDocument.Building.GetCalendar

        For j As Integer = 1 To calendar.GetDayTypeCount
            DayTypes.Add(New TBDDayType(calendar.dayTypes(j)))
        Next

        ReDim CalendarDayTypes(0 To 8760)
        Dim c As Integer = 1

        Do
            ' Maps the zero-based hour c-1 to a one-based day: c=1..24 gives day 1, c=25 gives day
            ' 2, and c=8760 gives day 365.
            Dim dayI As Integer = Math.Floor(((c - 1) / 24) + 1)
            If dayI = 366 Then dayI = 365
            CalendarDayTypes(c - 1) = calendar.days(dayI).dayType.name
            c += 1
        Loop Until c > 8760

        tbdDocument.Close()

        ClearCOMObject(tbdDocument)

        Me.IsFinished = True
        RaiseEvent Finished()
    End Sub
End Class

Public Class TBDSchedule
    Public Overridable ReadOnly Property Name As String
    Public Overridable ReadOnly Property Description As String

    ''' <summary>
    ''' Holds one flag per hour, with index 0 for the first hour. IgnoreSchedule leaves this array
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Values As Boolean()

    ''' <summary>
    ''' A single instance shared by all callers, so it can be identified by reference.
    ''' </summary>
    Private Shared ignoreScheduleInstance As New TBDSchedule

    Private Sub New()
        _Name = "<Ignore Day Type>"
    End Sub

    Public Sub New(ByVal schedule As TBD.schedule)
        Name = schedule.Name
        Description = schedule.Description
        ReDim Values(0 To 23)

        For hour As Integer = 1 To 24
            ' Any nonzero hourly value counts as on.
            Values(hour - 1) = schedule.values(hour) <> 0
        Next
    End Sub

    Public Sub New(ByVal ScheduleName As String, ByVal ScheduleDescription As String)
        _Name = ScheduleName
        _Description = ScheduleDescription
        ReDim Values(0 To 23)

        For hour As Integer = 0 To 23
            Values(hour) = False
        Next
    End Sub

    Public Shared ReadOnly Property IgnoreSchedule As TBDSchedule
        Get
            Return ignoreScheduleInstance
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Overwrites this instance in place, so every holder of this reference sees the new name,
    ''' description and hours.
    ''' </summary>
    Public Sub UpdateValues(ByVal schedule As TBDSchedule)
        _Name = schedule.Name
        _Description = schedule.Description

        For i = 0 To 23
            Values(i) = schedule.Values(i)
        Next

    End Sub

End Class
