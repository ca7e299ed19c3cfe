''' <summary>
''' Holds one wind turbine entry: name, building, multiplicity, cut-off and minimum wind speeds, hub
''' height, swept area and generated electricity, each behind a pass-through property. There is no
''' constructor, so strings start as Nothing and numbers start as 0.
''' </summary>
Public Class ObjComparisonReportWindTurbine

#Region "Declarations"
    Private _Name As String
    Private _Building As String
    ''' <summary>
    ''' Multiplicity is an Integer and the only whole-number property; it reads 0 until set, and no
    ''' figure in this class is scaled by it.
    ''' </summary>
    Private _Multiplicity As Integer
    ''' <summary>
    ''' Wind speeds, hub height and swept area are stored independently, and the class does not
    ''' relate the minimum speed to the cut-off.
    ''' </summary>
    Private _WindSpeedCutOff As Double
    Private _HubHeight As Double
    Private _MinWindSpeed As Double
    Private _SweptArea As Double
    Private _GeneratedElectricity As Double
#End Region

#Region " Getters & Setters "
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Building() As String
        Get
            Return _Building
        End Get
        Set(ByVal value As String)
            _Building = value
        End Set
    End Property

    Public Property Multiplicity() As Integer
        Get
            Return _Multiplicity
        End Get
        Set(ByVal value As Integer)
            _Multiplicity = value
        End Set
    End Property
    Public Property WindSpeedCutOff() As Double
        Get
            Return _WindSpeedCutOff
        End Get
        Set(ByVal value As Double)
            _WindSpeedCutOff = value
        End Set
    End Property
    Public Property HubHeight() As Double
        Get
            Return _HubHeight
        End Get
        Set(ByVal value As Double)
            _HubHeight = value
        End Set
    End Property
    Public Property MinWindSpeed() As Double
        Get
            Return _MinWindSpeed
        End Get
        Set(ByVal value As Double)
            _MinWindSpeed = value
        End Set
    End Property
    Public Property SweptArea() As Double
        Get
            Return _SweptArea
        End Get
        Set(ByVal value As Double)
            _SweptArea = value
        End Set
    End Property
    Public Property GeneratedElectricity() As Double
        Get
            Return _GeneratedElectricity
        End Get
        Set(ByVal value As Double)
            _GeneratedElectricity = value
        End Set
    End Property
#End Region
End Class
