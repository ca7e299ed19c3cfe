''' <summary>
''' Carries a named row of six comparison figures (heating, cooling, auxiliary, equipment, lighting
''' and total) as plain get/set properties over private fields, exposed to COM through the ComClass
''' attribute. Unlike the end-use class that sums its parts, Total here is stored on its own, so
''' whoever fills the object must set it and keep it consistent with the other five.
''' </summary>
<ComClass()>
Public Class objNPOCompare

    Private NameField As String
    Private HeatingField As Double
    Private CoolingField As Double
    Private AuxField As Double
    Private EquipField As Double
    Private LightField As Double
    Private TotalField As Double

    Public Property Name() As String
        Get
            Return NameField
        End Get
        Set(ByVal value As String)
            NameField = value
        End Set
    End Property

    Public Property Heating() As Double
        Get
            Return HeatingField
        End Get
        Set(ByVal value As Double)
            HeatingField = value
        End Set
    End Property

    Public Property Cooling() As Double
        Get
            Return CoolingField
        End Get
        Set(ByVal value As Double)
            CoolingField = value
        End Set
    End Property

    ''' <summary>
    ''' Auxiliary reads and writes AuxField, so the property and field names differ when tracing
    ''' uses.
    ''' </summary>
    Public Property Auxiliary() As Double
        Get
            Return AuxField
        End Get
        Set(ByVal value As Double)
            AuxField = value
        End Set
    End Property

    Public Property Equipment() As Double
        Get
            Return EquipField
        End Get
        Set(ByVal value As Double)
            EquipField = value
        End Set
    End Property

    Public Property Lighting() As Double
        Get
            Return LightField
        End Get
        Set(ByVal value As Double)
            LightField = value
        End Set
    End Property

    ''' <summary>
    ''' Setting a component never updates this value, and setting this value never changes the
    ''' components.
    ''' </summary>
    Public Property Total() As Double
        Get
            Return TotalField
        End Get
        Set(ByVal value As Double)
            TotalField = value
        End Set
    End Property
End Class
