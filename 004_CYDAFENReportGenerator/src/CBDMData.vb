' Wraps a TAS3D CBDM data object with its parent document and exposes its calculations as a cached
' list of objNormalCBDMCalc wrappers, each given the same parent document.
Imports TAS3D

Public Class CBDMData

    Private cbdmDataField As TAS3D.WrCBDM_Data
    Private parentDocField As TAS3D.T3DDocument

    Public Sub New(cbdmData As TAS3D.WrCBDM_Data, parentDoc As TAS3D.T3DDocument)
        cbdmDataField = cbdmData
        parentDocField = parentDoc

    End Sub

    Private calcsListField As List(Of objNormalCBDMCalc)
    Public ReadOnly Property Calcs As List(Of objNormalCBDMCalc)
        Get
            ' The list is built only on first access, so calcs added to the underlying data later
            ' are not picked up.
            If calcsListField Is Nothing Then
                calcsListField = New List(Of objNormalCBDMCalc)

                Dim calcCount As Integer = 0
                ' Probes indices from 0 upward and stops at the first Nothing; with calcs at 0, 1
                ' and 2 and Nothing at 3, the list holds three items.
                While True
                    Dim calc As TAS3D.WrCBDM_Calc = cbdmDataField.GetCBDM_Calc(calcCount)
                    If calc Is Nothing Then Exit While

                    Dim obj As New objNormalCBDMCalc(calc, parentDocField)
                    calcsListField.Add(obj)

                    calcCount += 1
                End While


            End If

            Return calcsListField
        End Get
    End Property

End Class
