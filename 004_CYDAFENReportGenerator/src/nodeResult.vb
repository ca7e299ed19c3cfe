''' <summary>
''' Tree node wrapping one calc result, late-bound so it accepts either result type, with a back
''' reference to its nodeCalc. Its Included flag is what nodeCalc.refreshDisplay compares against
''' showIncluded. The read-only properties supply the zone name, icon, image marker and calculation
''' type label for the row.
''' </summary>
Public Class nodeResult
    Inherits CYDAFEN.Controls.Tree.Node

    Private resultField As Object
    ''' <summary>
    ''' Stored as Object and starts as False; refreshDisplay compares it directly with a Boolean.
    ''' </summary>
    Private includedField As Object = False

    Private nodeCalcField As nodeCalc

    Public Sub New(result As Object, calc As nodeCalc)
        resultField = result
        nodeCalcField = calc
    End Sub


    Public Property Included
        Get
            Return includedField
        End Get
        Set(value)
            includedField = value
        End Set
    End Property


    Public ReadOnly Property Result As objCBDMResult
        Get
            Return resultField
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return resultField.zoneName
        End Get
    End Property

    Public ReadOnly Property nodeCalc
        Get
            Return nodeCalcField
        End Get
    End Property

    Public ReadOnly Property Icon As Image
        Get
            Return My.Resources.Zone
        End Get
    End Property

    Public ReadOnly Property strImage As String
        Get
            ' Shows "-" when the result has no zone image and "Set." when it has one.
            If resultField.zoneImage Is Nothing Then
                Return "-"
            Else
                Return "Set."
            End If
        End Get
    End Property

    Public ReadOnly Property CalculationType As String
        Get
            ' Exact type check, so any other result type, subclasses included, throws instead of
            ' getting a label.
            If resultField.GetType Is GetType(objNormalCBDMResult) Then
                Return "Standard"
            ElseIf resultField.GetType Is GetType(objLEEDCBDMResult) Then
                Return "Leed Option 2"
            Else
                Throw New NotImplementedException
            End If
        End Get
    End Property

End Class
