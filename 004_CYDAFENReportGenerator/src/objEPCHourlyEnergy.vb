''' <summary>
''' Pairs an hour number with its fossil and electricity values, and is exposed to COM.
''' </summary>
<ComClass()>
Public Class objEPCHourlyEnergy
    Public Property Hour() As Integer
    Public Property Fossil() As Double
    Public Property Electricity() As Double
End Class
