''' <summary>
''' The Reporting Form Image preview form
''' </summary>
Public Class frmPreviewImage
    Private myImageField As Image

    Private Sub standardSettings()
        ' The preview stays above other windows until it closes.
        Me.TopMost = True
        ' StretchImage fills the box and does not keep the image's aspect ratio.
        pbox.SizeMode = PictureBoxSizeMode.StretchImage
    End Sub

    ''' <summary>
    ''' The default constructor. DO NOT USE!
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        standardSettings()
    End Sub

    ''' <summary>
    ''' The standard constructor which will show a preview image.
    ''' </summary>
    ''' <param name="img">The image byte array to pass to the Form to preview</param>
    Public Sub New(ByVal img As Byte())
        InitializeComponent()
        ' Null bytes leave the preview empty instead of throwing.
        If Not (img Is Nothing) Then Me.myImageField = Me.GetImageFromByteArray(img)
        standardSettings()
        Me.pbox.Image = Me.myImageField
        AddHandler Me.FormClosed, Sub(sender As Object, e As FormClosedEventArgs)
                                      Me.pbox.Image = Nothing
                                      If Me.myImageField IsNot Nothing Then Me.myImageField.Dispose()
                                  End Sub
    End Sub

    ''' <summary>
    ''' The standard constructor which will show a preview image.
    ''' </summary>
    ''' <param name="img">The image to pass to the Form to preview</param>
    Public Sub New(ByVal img As Image)
        InitializeComponent()
        standardSettings()
        If Not (img Is Nothing) Then Me.myImageField = img
        Me.pbox.Image = Me.myImageField
    End Sub

    ''' <summary>
    ''' The standard constructor which will show a preview image.
    ''' </summary>
    ''' <param name="imgPath">The image path to load to pass to the form to preview</param>
    Public Sub New(ByVal imgPath As String)
        InitializeComponent()
        standardSettings()
        ' Image.FromFile throws if the path is missing. It also keeps the file locked until
        ' the image is disposed.
        Me.myImageField = Image.FromFile(imgPath)
        Me.pbox.Image = Me.myImageField
        AddHandler Me.FormClosed, Sub(sender As Object, e As FormClosedEventArgs)
                                      Me.pbox.Image = Nothing
                                      Me.myImageField.Dispose()
                                  End Sub
    End Sub

    Private Sub pbox_Click(sender As Object, e As EventArgs) Handles pbox.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on LostFocus, so clicking anywhere else dismisses
    ''' the preview.
    ''' </summary>
    Private Sub frmPreviewImage_Load(sender As Object, e As EventArgs) Handles Me.LostFocus
        Me.Close()
    End Sub

    ''' <summary>
    ''' Converts a Byte() array in a image to be display
    ''' </summary>
    ''' <param name="byteArray">Byte() of the image data</param>
    ''' <returns>Bitmap object where 1 pixel equate to 1 pixel on the screen</returns>
    Private Function GetImageFromByteArray(ByVal byteArray As Byte()) As Bitmap

        Dim ic As ImageConverter = New ImageConverter
        ' The bytes must decode to a bitmap, or the CType cast fails.
        Dim bm As Bitmap = CType(ic.ConvertFrom(byteArray), Bitmap)
        bm.SetResolution(bm.HorizontalResolution + 0.5, bm.VerticalResolution + 0.5)

        Return bm

    End Function

End Class
