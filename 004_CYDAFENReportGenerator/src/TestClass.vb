''' <summary>
''' Holds one settable name string and has no behaviour.
''' </summary>
Public Class TestClass

    Public Property Name As String

End Class
