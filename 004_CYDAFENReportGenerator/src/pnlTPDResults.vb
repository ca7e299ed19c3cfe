' Sets up a report options panel for TPD results: a tree-list of chart rows, each holding a
' results period and an export flag, plus a page orientation choice with a preview picture. The
' constructor localizes the labels, fills the shared model with ChartNode rows and then binds it
' to tvwOptions. The time column's dropdown offers the same localized strings that ChartNode.Time
' converts to and from the period enum, so a choice made there maps back to a period.
Imports CYDAFEN.Controls

Public Class pnlTPDResults

    ''' <summary>
    ''' Public and filled by the constructor, so other code can read each row's chosen period and
    ''' export flag after the user edits the panel.
    ''' </summary>
    Public model As New Tree.TreeModel
    Public Class ChartNode
        Inherits Tree.Node
        Private timeField As TPD.tpdResultsPeriod
        Private outField As Boolean
        ''' <summary>
        ''' span is an Integer stored straight into the enum field, so it must equal a
        ''' tpdResultsPeriod member value; a value matching none makes Time show the error string.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal span As Integer, ByVal exp As Boolean)
            Text = name
            timeField = span
            outField = exp
        End Sub
        ''' <summary>
        ''' Both accessors go through TPDTime using the same resource keys, so the getter's output
        ''' is always a string the setter accepts.
        ''' </summary>
        Public Property Time As String
            Get
                Select Case TPDTime
                    Case TPD.tpdResultsPeriod.tpdResultsPeriodAnnual
                        Return reportGlobals.RM.GetString("pnlTPDResults_Annual")
                    Case TPD.tpdResultsPeriod.tpdResultsPeriodMonthly
                        Return reportGlobals.RM.GetString("pnlTPDResults_Monthly")
                    Case TPD.tpdResultsPeriod.tpdResultsPeriodWeekly
                        Return reportGlobals.RM.GetString("pnlTPDResults_Weekly")
                    Case TPD.tpdResultsPeriod.tpdResultsPeriodDaily
                        Return reportGlobals.RM.GetString("pnlTPDResults_Daily")
                    Case TPD.tpdResultsPeriod.tpdResultsPeriodHourly
                        Return reportGlobals.RM.GetString("pnlTPDResults_Hourly")
                    Case Else
                        Return reportGlobals.RM.GetString("pnlTPDResults_Error")
                End Select
            End Get
            Set(value As String)
                ' These Case values are evaluated at run time and compared in order. A string that
                ' matches none leaves TPDTime unchanged rather than raising an error.
                Select Case value
                    Case reportGlobals.RM.GetString("pnlTPDResults_Annual")
                        TPDTime = TPD.tpdResultsPeriod.tpdResultsPeriodAnnual
                    Case reportGlobals.RM.GetString("pnlTPDResults_Monthly")
                        TPDTime = TPD.tpdResultsPeriod.tpdResultsPeriodMonthly
                    Case reportGlobals.RM.GetString("pnlTPDResults_Weekly")
                        TPDTime = TPD.tpdResultsPeriod.tpdResultsPeriodWeekly
                    Case reportGlobals.RM.GetString("pnlTPDResults_Daily")
                        TPDTime = TPD.tpdResultsPeriod.tpdResultsPeriodDaily
                    Case reportGlobals.RM.GetString("pnlTPDResults_Hourly")
                        TPDTime = TPD.tpdResultsPeriod.tpdResultsPeriodHourly
                End Select
            End Set
        End Property
        Public Property TPDTime As TPD.tpdResultsPeriod
            Get
                Return timeField
            End Get
            Set(value As TPD.tpdResultsPeriod)
                timeField = value
            End Set
        End Property
        Public Property Export As Boolean
            Get
                Return outField
            End Get
            Set(value As Boolean)
                outField = value
            End Set
        End Property
    End Class
    Public Sub New()
        InitializeComponent()
        ' InitializeComponent must run first, because it creates the controls whose text is set
        ' here.
        grpOrientation.Text = reportGlobals.RM.GetString("pnlTPDResults_grpOrientation")
        radLandscape.Text = reportGlobals.RM.GetString("pnlTPDResults_radLandscape")
        radPortrait.Text = reportGlobals.RM.GetString("pnlTPDResults_radPortrait")

        ' This needs tvwOptions to have at least three columns, or the index fails.
        tvwOptions.Columns(0).Header = reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Col1")
        tvwOptions.Columns(1).Header = reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Col2")
        tvwOptions.Columns(2).Header = reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Col3")

        ' Rows appear in the order they are added, and every row starts with export on.
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_DemandConsumption"), 4, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Load"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Demand"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Consumption"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Generated"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Carbon"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Plant"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Fuel"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_Cost"), 3, True))
        model.Nodes.Add(New ChartNode(reportGlobals.RM.GetString("pnlTPDResults_tvwOptions_UnmetHours"), 4, True))

        ' Clearing first leaves only these five items. They use the same keys as the Time setter,
        ' so every dropdown choice converts back to a period.
        nodTime.DropDownItems.Clear()
        nodTime.DropDownItems.Add(reportGlobals.RM.GetString("pnlTPDResults_Annual"))
        nodTime.DropDownItems.Add(reportGlobals.RM.GetString("pnlTPDResults_Monthly"))
        nodTime.DropDownItems.Add(reportGlobals.RM.GetString("pnlTPDResults_Weekly"))
        nodTime.DropDownItems.Add(reportGlobals.RM.GetString("pnlTPDResults_Daily"))
        nodTime.DropDownItems.Add(reportGlobals.RM.GetString("pnlTPDResults_Hourly"))
        ' The model is bound only after all nodes are added.
        tvwOptions.Model = model
    End Sub
    Private Sub radLandscape_CheckedChanged(sender As Object, e As EventArgs) Handles radLandscape.CheckedChanged

        ' Only radLandscape raises this, which also covers the case where it becomes unchecked.
        ' The "landscape" and "portrait" keys must exist in imgs.
        If radLandscape.Checked Then
            picOrientation.Image = imgs.Images("landscape")
        Else
            picOrientation.Image = imgs.Images("portrait")
        End If
    End Sub

End Class
