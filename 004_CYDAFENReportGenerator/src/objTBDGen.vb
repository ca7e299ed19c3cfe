' Exports a T3D model to a temporary TBD file and opens it, either straight away or after the
' export reports completion. The T3D document comes from a file path, created with retries and
' opened, or is supplied already open. In synchronous mode GenerateTBD returns the opened
' document; in asynchronous mode it passes the watcher's window handle to the export and returns
' Nothing, and asyncGenFinished opens the file later in the mode saved at the start. Callers check
' isGenerated and isErrored to learn the outcome, and DeleteTBD closes the document and removes
' the temporary file.
Imports TAS3D
Imports TBD
Imports CYDAFEN.Controls
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class objTBDGen
    Private t3ddoc As T3DDocument
    Public tbddoc As TBDDocument
    Public isGenerated As Boolean
    Public isTBDdisposed As Boolean = False
    Public isT3Ddisposed As Boolean = False
    Public isErrored As Boolean = False
    Private tbdPath As String
    Private ghw As Integer
    Public watcher As New WinMessageInterceptor
    Private msgform As Form

    Public Sub New(t3dPath As String)
        t3ddoc = Nothing
        Retry.RetryAction(Sub()
                              t3ddoc = New T3DDocument
                          End Sub, 5, 100)
        If t3ddoc.Open(t3dPath) = 0 Then Throw New Exception("Couldnt open T3D")
    End Sub

    Public Sub New(doc As T3DDocument)
        t3ddoc = doc
    End Sub

    Private asyncTBDgenerated As Boolean = False
    Private modeField As openMode
    Private hwnd As Integer = 0
    ''' <summary>
    ''' Resets isGenerated at the start; isErrored is set on any failure but is never cleared here.
    ''' </summary>
    Public Function GenerateTBD(mode As openMode, async As Boolean) As TBDDocument
        isGenerated = False
        If async Then
            hwnd = watcher.Handle
            ' Removing before adding keeps exactly one subscription when GenerateTBD is called
            ' more than once on the same instance.
            RemoveHandler watcher.T3DCompleteEvent, AddressOf asyncGenFinished
            AddHandler watcher.T3DCompleteEvent, AddressOf asyncGenFinished
        Else
            hwnd = 0
        End If


        ' GetTempFileName creates an empty file to reserve a unique name, which is deleted so that
        ' only the .tbd path with the same base name is used.
        Dim tmpTbd As String = IO.Path.GetTempFileName
        IO.File.Delete(tmpTbd)
        tbdPath = IO.Path.GetDirectoryName(tmpTbd) & "\" & IO.Path.GetFileNameWithoutExtension(tmpTbd) & ".tbd"

        Dim time = Now
        ' A result of 0 means the export failed; the elapsed seconds are shown in a message box
        ' before returning.
        If t3ddoc.ExportNew(ExportFormat.tTBD, 1, 1, ExportSurfaceMethod.tMVSurfaces, False, True, tbdPath, 0, 0, hwnd) = 0 Then
            MsgBox(Now.Subtract(time).TotalSeconds)
            isErrored = True
            Return Nothing
        End If

        ' The mode is stored so the completion handler can open the file the same way later.
        If async Then
            modeField = mode
            Return Nothing
        Else
            tbddoc = Nothing
            Retry.RetryAction(Sub()
                                  tbddoc = New TBDDocument
                              End Sub, 5, 100)
            If mode = openMode.tReadOnly Then
                If tbddoc.openReadOnly(tbdPath) = 0 Then
                    isErrored = True
                    Return Nothing
                End If
            Else
                If tbddoc.open(tbdPath) = 0 Then
                    isErrored = True
                    Return Nothing
                End If
            End If

            isGenerated = True

            Return tbddoc
        End If


    End Function

    ''' <summary>
    ''' Closes and releases the TBD document if one was opened, then deletes the temporary file,
    ''' ignoring any error from the delete.
    ''' </summary>
    Public Sub DeleteTBD()
        If tbddoc IsNot Nothing Then
            tbddoc.close()
            ClearCOMObject(tbddoc)
        End If
        Try
            IO.File.Delete(tbdPath)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the watcher reports the export finished; it unsubscribes first, so each export is
    ''' handled once. A non-zero result counts as failure, and nothing is done if a document is
    ''' already open.
    ''' </summary>
    Private Sub asyncGenFinished(result As TasExportResult)
        RemoveHandler watcher.T3DCompleteEvent, AddressOf asyncGenFinished
        If tbddoc Is Nothing Then
            If result <> 0 Then
                isErrored = True
                Exit Sub
            End If


            tbddoc = Nothing
            Retry.RetryAction(Sub()
                                  tbddoc = New TBDDocument
                              End Sub, 5, 100)
            If modeField = openMode.tReadOnly Then
                If tbddoc.openReadOnly(tbdPath) = 0 Then
                    isErrored = True
                    Exit Sub
                End If
            Else
                If tbddoc.open(tbdPath) = 0 Then
                    isErrored = True
                    Exit Sub
                End If
            End If
            isGenerated = True
        End If
    End Sub
End Class
