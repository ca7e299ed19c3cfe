Imports System.Drawing

Public Class rptAirsideSystemSummary

    Public Property Name As String
    Public Property Description As String
    Public ReadOnly Property DiagramPath As String
        Get
            Return _DiagramPath
        End Get
    End Property
    Private _DiagramPath As String

    Public Property DiagramPathURI As Uri
        Get
            Return _DiagramPathURI
        End Get
        Set(value As Uri)
            _DiagramPathURI = value
            ' Setting the Uri is the only way to fill DiagramPath, which has no setter, so both
            ' always describe the same file.
            _DiagramPath = value.AbsoluteUri
        End Set
    End Property
    Private _DiagramPathURI As Uri

    Public ReadOnly Property PaddingLeft As String
        Get
            'get the diagram size from the Uri and return a padding that will centralise the image

            Dim pageWidth As Single = 27.27087 'in cm

            ' The image file is read again each time this property is read.
            Dim image As Image = Image.FromFile(DiagramPathURI.LocalPath)
            Dim scalingFactor As Double = 0.0264583333 '1px = 0.0264583333cm for 96 dpi images
            ' For a 650 px wide diagram: 13.635435 - 0.5 * 650 * 0.0264583333 = 5.036477 cm. The
            ' padding goes negative for images wider than about 1031 px.
            Dim padding As Double = 0.5 * pageWidth - 0.5 * image.Width * scalingFactor
            image.Dispose()

            Return padding & "cm"
        End Get
    End Property

    Public ReadOnly Property PaddingTop As String
        Get
            'get the diagram size from the Uri and return a padding that will centralise the image

            Dim pageHeight As Single = 6.84634 'in cm

            Dim image As Image = Image.FromFile(DiagramPathURI.LocalPath)
            Dim scalingFactor As Double = 0.0264583333 '1px = 0.0264583333cm for 96 dpi images
            ' For a 200 px high diagram: 3.42317 - 2.645833 = 0.777337 cm. The padding goes
            ' negative for images taller than about 259 px.
            Dim padding As Double = 0.5 * pageHeight - 0.5 * image.Height * scalingFactor
            image.Dispose()

            Return padding & "cm"
        End Get
    End Property

End Class
