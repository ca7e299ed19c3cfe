''' <summary>
''' Report row for LEED results that adds the compliant area, total area, sort index and excessive
''' illuminance level of its parent LEED result to the base row's values. The parent is passed to
''' the base class and also kept here under its LEED type, and the cast to objLEEDCBDMCalc fails if
''' the parent's calculation object is of another type.
''' </summary>
Public Class objrptLEEDZoneSurfaceProperties
    Inherits objrptZoneSurfaceProperties

    Private parentCBDMResultField As objLEEDCBDMResult

    Public Sub New(surfProps As objZoneSurfaceProperties, resultObj As objLEEDCBDMResult)
        MyBase.New(surfProps.zoneGUID, surfProps, resultObj)
        Me.setParentCBDMResultField(resultObj)

        parentCBDMResultField = resultObj
        Me.CopyData(surfProps)
    End Sub

    Public ReadOnly Property CompliantArea As Single
        Get
            Return parentCBDMResultField.CompliantAreaSI
        End Get
    End Property

    Public ReadOnly Property TotalArea As Single
        Get
            Return parentCBDMResultField.Area
        End Get
    End Property

    Public ReadOnly Property parentSortIndex As Integer
        Get
            Return parentCBDMResultField.SortIndex
        End Get
    End Property

    Public ReadOnly Property ExcessiveIlluminanceLevel As Integer
        Get
            Return CType(parentCBDMResultField.myCalcObj, objLEEDCBDMCalc).ExcessiveIlluminance
        End Get
    End Property
End Class
