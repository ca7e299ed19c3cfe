''' <summary>
''' Defines six COM-visible classes that only hold report row data: section rows, construction rows,
''' cost comparison rows, chart points, monthly cost rows and monthly energy rows. The classes do
''' not call each other. The only derived value is the average of four baseline costs. The ComClass
''' attribute has Visual Basic expose each class to COM, and each class declares the public
''' parameterless constructor that COM creation needs.
''' </summary>
<ComClass()>
Public Class objNPOxls
#Region "NPO Ex"
    Public Property Section As String
    Public Property Name As String
    Public Property Baseline As String
    Public Property Proposed As String
#End Region

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Baseline and Proposed stay Nothing after this overload; only the four-argument overload
    ''' below sets them.
    ''' </summary>
    Public Sub New(ByVal sec As String, ByVal nm As String)
        Section = sec
        Name = nm
    End Sub
    Public Sub New(ByVal sec As String, ByVal nm As String, ByVal base As String, ByVal prop As String)
        Section = sec
        Name = nm
        Baseline = base
        Proposed = prop
    End Sub
End Class

<ComClass()>
Public Class objNPOConxls
#Region "Cons Ex"
    Public Property Name As String
    Public Property BaselineDescription As String
    Public Property BaselineInsulationRValue As String
    Public Property BaselineAssemblyUValue As String
    Public Property ProposedDescription As String
    Public Property ProposedInsulationRValue As String
    Public Property ProposedAssemblyUValue As String
#End Region

    Public Sub New()
    End Sub
    Public Sub New(ByVal nm As String)
        Name = nm
    End Sub
    ''' <summary>
    ''' The arguments map in order onto the seven properties; properties that the shorter overloads
    ''' leave out stay Nothing.
    ''' </summary>
    Public Sub New(ByVal nm As String, ByVal baselineDesc As String, ByVal baselineRVal As String, ByVal baselineAss As String, ByVal proposedDesc As String, ByVal proposedRVal As String, ByVal proposedAss As String)
        Name = nm
        BaselineDescription = baselineDesc
        BaselineInsulationRValue = baselineRVal
        BaselineAssemblyUValue = baselineAss
        ProposedDescription = proposedDesc
        ProposedInsulationRValue = proposedRVal
        ProposedAssemblyUValue = proposedAss
    End Sub
End Class

<ComClass()>
Public Class objNPOCostCompare
#Region "Cost Compare Ex"
    Public Property FuelName As String
    Public Property Prop As Double
    Public Property Base0 As Double
    Public Property Base90 As Double
    Public Property Base180 As Double
    Public Property Base270 As Double
    ''' <summary>
    ''' Computed on every read from the four stored values, so it never goes stale; e.g. 10, 20, 30
    ''' and 40 give 100 / 4 = 25.
    ''' </summary>
    Public ReadOnly Property BaseAvg As Double
        Get
            Return (Base0 + Base90 + Base180 + Base270) / 4
        End Get
    End Property
#End Region

    Public Sub New()

    End Sub

End Class

<ComClass()>
Public Class objNPOCostCompareChart
#Region "CostCompare Graph Ex"
    Public Property FuelName As String
    Public Property BldName As String
    Public Property Val As Double
#End Region

    Public Sub New()
    End Sub

End Class

<ComClass()>
Public Class objNPOCostCompareMonth
#Region "Cost Compare Month Ex"
    Public Property FuelName As String
    Public Property Time As String
    Public Property Prop As Double
    ''' <summary>
    ''' Unlike objNPOCostCompare.BaseAvg this is a plain stored value that the caller must fill.
    ''' </summary>
    Public Property BaseAvg As Double
#End Region

    Public Sub New()
    End Sub

End Class

<ComClass()>
Public Class objNPOMonthlyEnergy
#Region "Monthly Energy Ex"
    Public Property Name As String
    Public Property ElecEnergy As Double
    Public Property ElecDemand As Double
    Public Property ElecCharge As Double
    Public Property TherEnergy As Double
    Public Property TherDemand As Double
    Public Property TherCharge As Double
#End Region

    Public Sub New()
    End Sub

End Class
