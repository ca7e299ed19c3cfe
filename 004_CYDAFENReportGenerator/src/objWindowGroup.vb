''' <summary>
''' Collects windows under a name and integer ID, keeps a bitmap for the report and hands it out as
''' bytes, and carries totals that callers fill in. AddWindow appends to an internal list that
''' GetWindows returns directly, so changes made through that list affect the group.
''' </summary>
Public Class objWindowGroup
    Private windowListField As New Generic.List(Of objWindow)  'List used to store window objects.
    Public heightOfWindowGroup As Double = 0  'Declare and set variables.
    Public widthOfWindowGroup As Double = 0

    Public Sub New(ByVal name As String, ByVal id As Integer)
        With Me
            .Name = name
            .WindowGroupIDInteger = id
        End With
    End Sub

    Public Sub AddWindow(ByRef window As objWindow)
        windowListField.Add(window)
    End Sub

    Public ReadOnly Property GetWindows() As Generic.List(Of objWindow)
        Get
            Return windowListField
        End Get
    End Property

    Private windowGroupImageField As Bitmap
    Public WriteOnly Property WindowGroupImage() As Bitmap
        Set(value As Bitmap)
            windowGroupImageField = value
        End Set
    End Property

    ''' <summary>
    ''' Converted afresh on every read with ImageConverter; WindowGroupImage should be assigned
    ''' first.
    ''' </summary>
    Public ReadOnly Property WindowGroupImageBytes() As Byte()
        Get
            Dim converter As New ImageConverter()
            Return CType(converter.ConvertTo(windowGroupImageField, GetType(Byte())), Byte())
        End Get
    End Property


    Public Property Name As String
    Public Property WindowGroupIDInteger As Integer
    ''' <summary>
    ''' Neither total is computed from the window list here; both stay zero until a caller sets
    ''' them.
    ''' </summary>
    Public Property TotalWindowArea As Single = 0
    Public Property AreaWeightedUValue As Single = 0
    Public Property ImagePadding As Single
End Class
