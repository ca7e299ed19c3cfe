''' <summary>
''' Tree node for one calculation, holding either a standard or a LEED Option 2 calc and one
''' nodeResult per result of that calc. refreshDisplay rebuilds the visible children: results whose
''' Included flag equals showIncluded are grouped under one nodeZoneSet per zone set name. Each
''' result's group is also recorded in pnlCBDM.availableParentNodeLookup. getEmptyCopy makes a node
''' for the same calc with no results and child creation skipped.
''' </summary>
Public Class nodeCalc
    Inherits CYDAFEN.Controls.Tree.Node


    ''' <summary>
    ''' Held as Object and used late-bound, so Name and ToString resolve on whichever calc type was
    ''' passed in.
    ''' </summary>
    Private calcField As Object
    ''' <summary>
    ''' Keys are the result nodes, and values are their zone set names, taken when each node is
    ''' created.
    ''' </summary>
    Private resultsField As New Dictionary(Of nodeResult, String)
    Private zoneSetsField As New Dictionary(Of String, nodeZoneSet)


    Public Sub New(calc As Object, createChildNodes As Boolean)
        calcField = calc

        If createChildNodes Then
            ' Exact type match, so a subclass of either calc type falls through to
            ' NotImplementedException.
            If calc.GetType Is GetType(objNormalCBDMCalc) Then
                ' Normal Calcs
                Dim objCalc As objNormalCBDMCalc = calc

                For Each result As objNormalCBDMResult In objCalc.results
                    resultsField.Add(New nodeResult(result, Me), result.ZoneSet)
                Next


            ElseIf calc.GetType Is GetType(objLEEDCBDMCalc) Then
                ' Leed Option 2 calcs
                Dim objCalc As objLEEDCBDMCalc = calc
                For Each result As objLEEDCBDMResult In objCalc.Zones
                    resultsField.Add(New nodeResult(result, Me), result.ZoneSet)
                Next

            Else
                Throw New NotImplementedException
            End If

        End If

        refreshDisplay()
    End Sub

    Public Function getEmptyCopy() As nodeCalc
        Dim newCalc As New nodeCalc(calcField, False)
        Return newCalc
    End Function

    Private showIncludedField As Boolean = False
    Public Property showIncluded
        Get
            Return showIncludedField
        End Get
        Set(value)
            showIncludedField = value
        End Set
    End Property

    Public ReadOnly Property results As Dictionary(Of nodeResult, String)
        Get
            Return resultsField
        End Get
    End Property

    Public Overrides Function toString() As String
        Return calcField.ToString()
    End Function
    Public Sub refreshDisplay()
        ' Clears the existing children so the zone set groups can be rebuilt from scratch below.
        While Nodes.Count > 0
            Nodes.RemoveAt(0)
            zoneSetsField = New Dictionary(Of String, nodeZoneSet)
        End While

        For Each result In resultsField.Keys
            ' With showIncluded False, only results not yet included are shown; with True, only
            ' included ones are shown, so one flag selects which set this node displays.
            If result.Included = showIncludedField Then
                ' Creates a single group per zone set name, which is reused by every later result
                ' with the same name.
                If Not zoneSetsField.ContainsKey(result.Result.ZoneSet) Then
                    Dim newZoneSet As New nodeZoneSet(result.Result.ZoneSet)
                    zoneSetsField.Add(result.Result.ZoneSet, newZoneSet)
                    Me.Nodes.Add(newZoneSet)
                End If

                zoneSetsField(result.Result.ZoneSet).Nodes.Add(result)

                pnlCBDM.availableParentNodeLookup.Add(result, zoneSetsField(result.Result.ZoneSet))

            End If
        Next
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return calcField.Name
        End Get
    End Property
    Public ReadOnly Property Icon As Image
        Get
            Return My.Resources.calculator
        End Get
    End Property

End Class
