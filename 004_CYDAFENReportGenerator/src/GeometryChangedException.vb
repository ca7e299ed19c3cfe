''' <summary>
''' Exception type that adds nothing to Exception; its constructors optionally pass a message to the
''' base.
''' </summary>
Public Class GeometryChangedException
    Inherits Exception
    Public Sub New()
    End Sub
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
