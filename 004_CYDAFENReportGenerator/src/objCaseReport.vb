''' <summary>
''' Stores seven strings that the constructor assigns in order, so p1 goes to fld1 and so on through
''' p7 to fld7. Each PropN property reads and writes only fldN and does nothing else, so Nothing or
''' empty strings pass through unchanged. The constructor shown takes all seven values, so an
''' instance is built with every field supplied, though any field can be replaced later through its
''' property. The positional names carry no meaning in this code, so callers must keep argument
''' order matched to how each PropN is read.
''' </summary>
Public Class objCaseReport
    Private fld1 As String
    Private fld2 As String
    Private fld3 As String
    Private fld4 As String
    Private fld5 As String
    Private fld6 As String
    Private fld7 As String

    Public Sub New(p1 As String, p2 As String, p3 As String, p4 As String, p5 As String, p6 As String, p7 As String)
        fld1 = p1
        fld2 = p2
        fld3 = p3
        fld4 = p4
        fld5 = p5
        fld6 = p6
        fld7 = p7
    End Sub

    Public Property Prop1() As String

        Get
            Return fld1
        End Get
        Set(ByVal value As String)
            fld1 = value
        End Set
    End Property

    Public Property Prop2() As String

        Get
            Return fld2
        End Get
        Set(ByVal value As String)
            fld2 = value
        End Set
    End Property

    Public Property Prop3() As String

        Get
            Return fld3
        End Get
        Set(ByVal value As String)
            fld3 = value
        End Set
    End Property

    Public Property Prop4() As String

        Get
            Return fld4
        End Get
        Set(ByVal value As String)
            fld4 = value
        End Set
    End Property

    Public Property Prop5() As String

        Get
            Return fld5
        End Get
        Set(ByVal value As String)
            fld5 = value
        End Set
    End Property

    Public Property Prop6() As String

        Get
            Return fld6
        End Get
        Set(ByVal value As String)
            fld6 = value
        End Set
    End Property

    Public Property Prop7() As String

        Get
            Return fld7
        End Get
        Set(ByVal value As String)
            fld7 = value
        End Set
    End Property
End Class
