''' <summary>
''' A file in the temporary folder that is deleted on Dispose: either a copy of an existing file,
''' or a new name with the given extension (created empty when asked).
''' </summary>
Public Class TemporaryFileCopy
    Implements IDisposable

    Public ReadOnly Property FilePath As String

    Public Sub New(ByVal sourcePath As String)
        FilePath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & IO.Path.GetExtension(sourcePath))
        IO.File.Copy(sourcePath, FilePath)
    End Sub

    Public Sub New(ByVal extension As String, ByVal createFile As Boolean)
        FilePath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & extension)
        If createFile Then IO.File.Create(FilePath).Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If IO.File.Exists(FilePath) Then IO.File.Delete(FilePath)
    End Sub

End Class
