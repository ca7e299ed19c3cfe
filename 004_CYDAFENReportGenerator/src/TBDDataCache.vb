''' <summary>
''' Answers whether a zone's schedule is on at a given 1-based hour of the year, using two sources.
''' The first ScheduleOn overload opens a TBD document on first use and maps zone names to zones. It
''' turns the hour into a calendar day and that day's day type, uses findIC to pick the internal
''' condition that carries the day type, and reads the hourly value of the chosen gain profile's
''' schedule. The second overload waits for a TBDDataLoader to finish loading, then maps the hour's
''' day type to a schedule name through a dictionary the caller supplies. A missing internal
''' condition is recorded in Warnings instead of being thrown.
''' </summary>
Public Class TBDDataCache

    Private tbdPathField As String
    Private docField As TBD.TBDDocument
    Private cache As Dictionary(Of String, TBDSchedule) = New Dictionary(Of String, TBDSchedule)
    Private zones As Dictionary(Of String, TBD.zone) = New Dictionary(Of String, TBD.zone)
    Private calendar As Integer()
    ''' <summary>
    ''' Collects each NoICException raised when a zone has no internal condition for a day type; the
    ''' first ScheduleOn overload carries on and treats that hour as on.
    ''' </summary>
    Public Warnings As New List(Of Exception)
    Public schedules As TBDDataLoader

    ''' <summary>
    ''' Thrown only by findIC and caught in the first ScheduleOn overload, so it does not leave this
    ''' class.
    ''' </summary>
    <Serializable> Private Class NoICException
        Inherits Exception
        Public Sub New()
        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(ByVal message As String, ByVal innerException As Exception)
            MyBase.New(message, innerException)
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
    End Class

    Public Sub New(path As String)
        tbdPathField = path
    End Sub
    Public Function ScheduleOn(ZoneName As String, gain As ConnectedZoneOption, hourInYear As Integer) As Boolean
        ' The first call opens the document and maps zone names to zones. GetZone counts from
        ' 0 and returns Nothing past the last zone. A duplicate name keeps the first zone.
        If docField Is Nothing Then
            Dim doc = New TBD.TBDDocument
            If doc.openReadOnly(tbdPathField) = 0 Then
                CYDAFEN.Controls.FileAccess.ClearCOMObject(doc)
                Throw New Exception($"Couldnt open TBD {tbdPathField}")
            End If

            Dim ind = 0
            Dim zone As TBD.zone = Nothing
            Do
                zone = doc.Building.GetZone(ind)
                If zone Is Nothing Then
                    Exit Do
                End If
                If Not zones.ContainsKey(zone.name) Then zones.Add(zone.name, zone)
                ind += 1
            Loop
            docField = doc


        End If

        If Not cache.ContainsKey(ZoneName) Then
            Dim tbdProf As TBD.Profiles
            ' Maps each schedule option to its TBD profile; any other option, such as
            ' OccupancySensible, throws NotImplementedException.
            Select Case gain
                Case ConnectedZoneOption.OccupancySensibleSchedule
                    tbdProf = TBD.Profiles.InternalGain_Sensible
                Case ConnectedZoneOption.OccupancyLatentSchedule
                    tbdProf = TBD.Profiles.InternalGain_Latent
                Case ConnectedZoneOption.EquipmentSensibleSchedule
                    tbdProf = TBD.Profiles.OtherEquipmentGain_Sensible
                Case ConnectedZoneOption.EquipmentLatentSchedule
                    tbdProf = TBD.Profiles.OtherEquipmentGain_Latent
                Case ConnectedZoneOption.VentilationSchedule
                    tbdProf = TBD.Profiles.Ventilation
                Case ConnectedZoneOption.InfiltrationSchedule
                    tbdProf = TBD.Profiles.Infiltration
                Case ConnectedZoneOption.PollutantSchedule
                    tbdProf = TBD.Profiles.Pollution
                Case ConnectedZoneOption.UpperLimitSchedule
                    tbdProf = TBD.Profiles.UpperLimit
                Case ConnectedZoneOption.LowerLimitSchedule
                    tbdProf = TBD.Profiles.LowerLimit
                Case ConnectedZoneOption.HumidityUpperLimitSchedule
                    tbdProf = TBD.Profiles.HumidityUpperLimit
                Case ConnectedZoneOption.HumidityLowerLimitSchedule
                    tbdProf = TBD.Profiles.HumidityLowerLimit
                Case Else
                    Throw New NotImplementedException
            End Select




            ' Converts the 1-based hour to a 1-based day: hour 24 gives Floor(23.9/24 + 1) = 1 and
            ' hour 25 gives Floor(24.9/24 + 1) = 2, so hours 1 to 24 fall on day 1.
            Dim day As Integer = Math.Floor((hourInYear - 0.1) / 24 + 1)
            Dim dt = docField.Building.GetCalendar().days(day).dayType

            Dim sch As TBD.schedule = Nothing
            Try
                ' A zone name that is not in the map raises KeyNotFoundException, which is not
                ' caught here; only NoICException becomes a warning.
                sch = findIC(dt, zones(ZoneName)).GetInternalGain().GetProfile(tbdProf).schedule
            Catch ex As NoICException
                Warnings.Add(ex)
            End Try
            ' A missing internal condition, or a profile whose schedule is Nothing, counts as on.
            If sch Is Nothing Then
                Return True
            End If
            ' For example, hour 30 falls on day 2 and reads values(6).
            Dim hr = hourInYear Mod 24
            Return sch.values(hr) <> 0

        End If

    End Function

    ''' <summary>
    ''' Walks the zone's internal conditions from index 0, and each condition's day types from index
    ''' 0, until GetIC or GetDayType returns Nothing. The first condition that holds the same day
    ''' type object, compared by reference, is returned; if none does, NoICException is thrown.
    ''' </summary>
    Private Function findIC(dt As TBD.dayType, zone As TBD.zone) As TBD.InternalCondition
        Dim ind = 0
        Dim ic As TBD.InternalCondition = Nothing
        Do
            ic = zone.GetIC(ind)
            If ic Is Nothing Then
                Exit Do
            End If
            Dim dayInd = 0
            Do
                Dim icDayType As TBD.dayType = ic.GetDayType(dayInd)
                If icDayType Is Nothing Then
                    Exit Do
                End If
                If icDayType Is dt Then
                    Return ic
                End If
                dayInd += 1
            Loop
            ind += 1
        Loop
        Throw New NoICException($"Zone: {zone.name} has no internal condition applied for the {dt} day type.")
    End Function

    ''' <summary>
    ''' Starts the asynchronous load from the global TPD document and polls every 250 ms, calling
    ''' DoEvents so the UI keeps responding. The call returns only after loading has finished, and
    ''' DoEvents lets other UI events run in between.
    ''' </summary>
    Private Sub ReadNormalSchedulesAndCalendarInfo()
        schedules = New TBDDataLoader(reportGlobals.tpdDoc)
        schedules.StartLoadingDataAsync()

        Do Until schedules.IsFinished
            System.Threading.Thread.Sleep(250)
            Application.DoEvents()
        Loop

    End Sub


    Public Function ScheduleOn(hourInYear As Integer, dtschedmap As Dictionary(Of String, String)) As Boolean
        If schedules Is Nothing Then
            ReadNormalSchedulesAndCalendarInfo()
        End If

        ' CalendarDayTypes is indexed per hour from 0, so hour 25 reads index 24 and, further
        ' down, Values(0).
        Dim dt = schedules.CalendarDayTypes(hourInYear - 1)
        ' A day type with no mapped schedule, or a name that matches no loaded schedule, counts as
        ' off; if several schedules share the name, the first is used.
        If Not dtschedmap.ContainsKey(dt) Then
            Return False
        End If
        Dim schedName = dtschedmap(dt)
        Dim sched = schedules.Schedules.Where(Function(x) x.Name = schedName).FirstOrDefault
        If sched Is Nothing Then
            Return False
        End If
        Dim hr = (hourInYear - 1) Mod 24
        Return sched.Values(hr)

    End Function

End Class
