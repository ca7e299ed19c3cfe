Public Class ZoneLoadsStoragePercentLoads
    Public Property zoneName As String
    Public Property GUID As String

    ''' <summary>
    ''' Has 8761 slots so hours can run from 1 to 8760. Slot 0 is never written by the daily fill.
    ''' </summary>
    Private loadsArray(8760) As Single  'will hold the loads 

    Public Property annualLoadsResults() As Array
        Get
            Return loadsArray
        End Get
        Set(value As Array)
            loadsArray = value
        End Set
    End Property


    Private occArray(8760) As Boolean  'will hold if the zone is occupied 

    Public Property OccupancyArray() As Array
        Get
            Return occArray
        End Get
        Set(value As Array)
            occArray = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps adding up over every call to addToLoadsArray and is never reset. Filling the same day
    ''' twice counts its non-zero hours twice.
    ''' </summary>
    Private noOfNonZeroHours As Integer = 0

    ''' <summary>
    ''' property to to return the number of non zero hours for developer purpose 
    ''' </summary>
    ''' <value></value>
    ''' <returns>int</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NumberOfNonZeroHours As Integer
        Get
            Return noOfNonZeroHours
        End Get

    End Property

    ''' <summary>
    ''' Fill the array with the hourly value from the reposnse factors
    ''' </summary>
    ''' <param name="array"></param>
    ''' <param name="day"></param>
    ''' <remarks></remarks>
    Public Sub addToLoadsArray(array As Array, day As Integer, occupancyOnly As Boolean)
        ' The source array is read from index 1 to 24, so it must reach index 24.
        Dim j As Integer = 1    ' to navigate ReposnseFactors table


        ' day time 
        Dim h As Integer = day * 24
        ' Day d covers hours d*24-23 to d*24. For example, day 1 gives hours 1 to 24 and day 365
        ' gives 8737 to 8760. Day 0 would reach below index 0.
        For i = (h - 23) To h  '1..24, etc

            ' This reads occArray, so addToOccArray must run for the same day first. If it hasn't,
            ' every hour counts as unoccupied and nothing is stored.
            If occupancyOnly = True Then
                ' Unoccupied hours keep their earlier value, which is 0 unless set before.
                If occArray(i) = True Then
                    loadsArray(i) = array(j)
                    If loadsArray(i) <> 0 Then
                        noOfNonZeroHours += 1   'to be used for percentile location function
                    End If
                End If
            Else
                loadsArray(i) = array(j)
                If loadsArray(i) <> 0 Then
                    noOfNonZeroHours += 1   'to be used for percentile location function
                End If
            End If

            j = j + 1
        Next

    End Sub

    ''' <summary>
    ''' Fill the array with booleans if occupancy or not
    ''' </summary>
    ''' <param name="array"></param>
    ''' <param name="day"></param>
    ''' <remarks></remarks>
    Public Sub addToOccArray(array As Array, day As Integer)
        Dim j As Integer = 1    ' to navigate ReposnseFactors table

        ' day time 
        Dim h As Integer = day * 24
        For i = (h - 23) To h  '1..24, etc

            ' Any non-zero value counts as occupied, so a fractional value such as 0.5 also
            ' counts.
            If array(j) <> 0 Then ' occ schedule has a value(andd 1 just till now as we treat them as flags) so occupaid
                occArray(i) = True
            Else ' not occupaid 
                occArray(i) = False
            End If
            j = j + 1
        Next

    End Sub

    ''' <summary>
    ''' constructor for the zone class 
    ''' </summary>
    ''' <param name="Zonename"></param>
    ''' <remarks></remarks>
    Public Sub New(Zonename As String, ZoneGuid As String)
        ' for this class constructor we will only assign the zone name because the data will be filled day by day 
        Me.zoneName = Zonename
        Me.GUID = ZoneGuid

    End Sub

End Class
