''' <summary>
''' Abstract report row that extends a zone's surface properties with values read live from the
''' parent daylight result: weather, zone, run details and calculation settings. The constructor
''' rejects a null parent and copies the given surface data, and setParentCBDMResultField can later
''' replace the parent. Lengths are converted through the shared objTasConv.DistanceUnit, setting
''' the SI value and then reading the display value rounded to 2 decimals, so that pair of calls
''' must not interleave with other users of the unit. When the parent has no zone image, a 1x1
''' transparent bitmap is converted to bytes, so the image property never returns Nothing.
''' </summary>
Public MustInherit Class objrptZoneSurfaceProperties
    Inherits objZoneSurfaceProperties

    Protected parentCBDMResultField As objCBDMResult

    Public Sub New(associatedZoneGuid As Guid, surfProps As objZoneSurfaceProperties, parent As objCBDMResult)
        MyBase.New(associatedZoneGuid)

        If parent Is Nothing Then _
            Throw New ArgumentNullException

        parentCBDMResultField = parent

        Me.CopyData(surfProps)
    End Sub

    Public Sub setParentCBDMResultField(parentObjCBDMResult As objCBDMResult)
        parentCBDMResultField = parentObjCBDMResult
    End Sub

    Public ReadOnly Property weatherName As String
        Get
            Return parentCBDMResultField.weatherName
        End Get
    End Property

    Public ReadOnly Property areaMargin As Single
        Get
            objTasConv.DistanceUnit.setSIVal(parentCBDMResultField.areaMarginSI)
            Return Math.Round(objTasConv.DistanceUnit.getDisplayVal(), 2)
        End Get
    End Property

    Public ReadOnly Property gridSize As Single
        Get
            objTasConv.DistanceUnit.setSIVal(parentCBDMResultField.gridSizeSI)
            Return Math.Round(objTasConv.DistanceUnit.getDisplayVal(), 2)
        End Get
    End Property

    Public ReadOnly Property planeHeight As Single
        Get
            objTasConv.DistanceUnit.setSIVal(parentCBDMResultField.planeHeightSI)
            Return Math.Round(objTasConv.DistanceUnit.getDisplayVal(), 2)
        End Get
    End Property

    Public ReadOnly Property calcAccuracy As String
        Get
            Return parentCBDMResultField.calcAccuracy.ToString()
        End Get
    End Property

    Public ReadOnly Property zoneName As String
        Get
            Return parentCBDMResultField.zoneName
        End Get
    End Property

    Public ReadOnly Property zoneImage As Byte()
        Get
            If parentCBDMResultField.zoneImage IsNot Nothing Then
                Return parentCBDMResultField.zoneImage
            Else
                Using emptyImage = New Drawing.Bitmap(1, 1)
                    emptyImage.SetPixel(0, 0, Drawing.Color.Transparent)
                    Return objCBDMResult.imgToByte(emptyImage)
                End Using
            End If
        End Get
    End Property

    Public ReadOnly Property imgVisible As Boolean
        Get
            Return imgVisibleField
        End Get
    End Property

    Public ReadOnly Property hasSurfaceResults As Object
        Get
            Return parentCBDMResultField.hasSurfaceResults
        End Get
    End Property

    Public ReadOnly Property RunName As String
        Get
            Return parentCBDMResultField.myCalcObj.Name
        End Get
    End Property

    Public ReadOnly Property RunDescription As String
        Get
            Return parentCBDMResultField.myCalcObj.Description
        End Get
    End Property
End Class
