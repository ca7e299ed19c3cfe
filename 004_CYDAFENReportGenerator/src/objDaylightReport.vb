''' <summary>
''' Collects one zone's daylight calculation results, namely lux and daylight factor statistics,
''' uniformity and the share above the base factor, together with a bitmap. The bitmap can only be
''' written, and it is read back only as bytes. Each new instance receives its own ReportUUID.
''' </summary>
Public Class objDaylightReport
    Public Property ZoneName As String
    Public Property ZoneGuid As Guid
    Public Property ReportUUID As Guid
    Public Property CalculationName As String
    Public Property MinLux As Double
    Public Property MaxLux As Double
    Public Property AvgLux As Double
    Public Property MinDF As Double
    Public Property MaxDF As Double
    Public Property AvgDF As Double
    Public Property Uniformity As Double
    Public Property BaseDF As Double
    Public Property PercentageAboveBase As Double
    Public Property NoOfGridPointsAboveBase As Integer
    Public WriteOnly Property Image As Bitmap
        Set(value As Bitmap)
            ImageField = value
        End Set
    End Property
    Private ImageField As Bitmap
    ''' <summary>
    ''' Every read converts the stored bitmap again with ImageConverter and returns a new byte
    ''' array. The Image property must therefore be set before this is read.
    ''' </summary>
    Public ReadOnly Property WindowGroupImageBytes As Byte()
        Get
            Dim ic As ImageConverter = New ImageConverter()
            Dim Bytes() As Byte = ic.ConvertTo(ImageField, GetType(Byte()))
            Return Bytes
        End Get
    End Property

    Public Sub New(zoneName As String, zoneGuid As System.Guid, calcName As String)
        Me.ZoneName = zoneName
        Me.ZoneGuid = zoneGuid
        ' A fresh Guid is generated here, so two reports built for the same zone and calculation
        ' still carry different ReportUUIDs.
        Me.ReportUUID = Guid.NewGuid
        Me.CalculationName = calcName
    End Sub

End Class
