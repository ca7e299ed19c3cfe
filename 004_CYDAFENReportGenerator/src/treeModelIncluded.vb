''' <summary>
''' Tree model that pairs each original nodeCalc with an empty copy shown in this tree, so callers
''' can go from a source calc to its counterpart here.
''' </summary>
Public Class treeModelIncluded
    Inherits CYDAFEN.Controls.Tree.TreeModel

    ''' <summary>
    ''' Key is the original calc node, and value is the empty copy held in Nodes.
    ''' </summary>
    Private calcsListField As New Dictionary(Of nodeCalc, nodeCalc)

    Public Sub addCalc(calc As nodeCalc)
        ' Create an empty duplicate calc
        Dim emptyCalc As nodeCalc
        ' The copy shares the calc object but has no results. Adding the same calc twice makes
        ' Dictionary.Add throw, which hasCalc can check beforehand.
        emptyCalc = calc.getEmptyCopy()

        ' Add to dict for look up
        calcsListField.Add(calc, emptyCalc)

        ' Add to main tree
        Me.Nodes.Add(emptyCalc)
    End Sub

    Public Function hasCalc(calc As nodeCalc) As Boolean
        If calcsListField.ContainsKey(calc) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getAntiCalc(calc As nodeCalc)
        Return calcsListField(calc)
    End Function

    Public ReadOnly Property CalcCount() As Integer
        Get
            Return calcsListField.Count
        End Get
    End Property

    Default Public ReadOnly Property getCalc(index As Integer) As nodeCalc
        Get
            ' Index follows the dictionary's enumeration and returns the copy, not the original.
            Return calcsListField.ElementAt(index).Value
        End Get
    End Property
End Class
