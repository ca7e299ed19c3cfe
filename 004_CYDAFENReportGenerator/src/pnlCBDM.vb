' Lets the user choose which daylight calculation results from a T3D model go into a report, then
' writes that choice into the shared settings object. Populate opens or reuses the document and
' fills the calculation combo box with normal calculations and with LEED option 2 calculation
' groups. Picking a calculation shows its nodes in the available tree, and results are dragged
' from there into the included tree, which refuses to mix calculation types. Each included zone
' can get an image by hand, or one automatic image option can be picked. Populate must run before
' any other member because it builds both tree models, and IsValid later copies the included
' results, time fraction and image option into settings.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Threading
Imports CYDAFEN.Controls.Tree
Imports CYDAFEN.Controls.Tree.NodeControls
Imports CYDAFEN.Controls.Retry
Imports CYDAFEN.Controls.TasDrawZones
Imports TAS3D

Public Class pnlCBDM
    ''' <summary>
    ''' Backs tvwZones and holds only the calculation currently selected in CalcsList;
    ''' CalcsList_SelectedIndexChanged replaces its content.
    ''' </summary>
    Dim treeModelAvailable As CYDAFEN.Controls.Tree.TreeModel
    ''' <summary>
    ''' Backs tvwReportZones and holds calculation nodes with the results the user has included;
    ''' IsValid reads the report contents from it.
    ''' </summary>
    Dim treeModelIncluded As treeModelIncluded

    Dim settings As objCBDMSettings = objCBDMSettings.GetSettings()

    ''' <summary>
    ''' Starts as the globally shared document; Populate opens a new one only if this is Nothing,
    ''' and ReleaseT3D frees it when the wizard goes Back.
    ''' </summary>
    Dim curT3D As T3DDocument = reportGlobals.t3dDoc
    ''' <summary>
    ''' Whole percentage from 0 to 100 that the time fraction box accepts, 50 until the user enters
    ''' another valid value.
    ''' </summary>
    Dim timeFractionField As Double = 50
    ''' <summary>
    ''' Set by RefreshImageOptions after each drop into the included tree, and read by
    ''' chkbxImgAutomatic_CheckedChanged to decide which radio buttons to enable.
    ''' </summary>
    Dim displayingLEEDCalcs As Boolean = False

    Public Function IsValid() As Boolean

        ' Collects every result below the calculation nodes of the included tree; the calculation
        ' nodes themselves are not returned.
        Dim selectedNodes As List(Of nodeResult) = getNodeResults(treeModelIncluded)
        If selectedNodes.Count = 0 Then
            MessageBox.Show("No zones selected.", "Cannot Continue", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' Settings are rebuilt from scratch on each call, so results included on an earlier pass
        ' and later dragged out do not stay in the report.
        settings.clearResults()
        'set t3d so it can be disposed later
        settings.t3dDoc = curT3D
        For Each n In selectedNodes
            settings.addResult(n.Result)
        Next

        'check if any existing nodezones have been removed
        Dim cylemexzones As List(Of nodeResult) = selectedNodes
        Dim removedZones As List(Of objCBDMResult) = New List(Of objCBDMResult)
        Dim cylemexZonesList As List(Of objCBDMResult) = New List(Of objCBDMResult)

        For Each n In cylemexzones
            cylemexZonesList.Add(n.Result)
        Next

        ' Each combo entry's results are keyed by nodeResult; any result not in the included list
        ' is gathered so it can be detached from its calculation object below.
        For i = 0 To CalcsList.Items.Count - 1
            Dim c As nodeCalc = CalcsList.Items.Item(i)
            For Each n In c.results
                Dim r As objCBDMResult = DirectCast(n.Key, nodeResult).Result
                If Not cylemexZonesList.Contains(r) Then
                    removedZones.Add(r)
                End If
            Next
        Next

        For Each z In removedZones
            ' Exact type checks, so a result of any other type, a subclass included, ends
            ' validation with NotImplementedException.
            If z.GetType Is GetType(objNormalCBDMResult) Then
                CType(z.myCalcObj, objNormalCBDMCalc).results.Remove(z)
            ElseIf z.GetType Is GetType(objLEEDCBDMResult) Then
                CType(z.myCalcObj, objLEEDCBDMCalc).Zones.Remove(z)
            Else
                Throw New NotImplementedException
            End If
        Next

        settings.DateCreated_Field = Date.Now
        settings.TimeFraction = timeFractionField
        ' With automatic images off the option is 0. With them on, each checked button overwrites
        ' the value in turn, so the last checked one wins; if none is checked the option is left
        ' as it was.
        If chkbxImgAutomatic.Checked = False Then
            settings.AutomaticImageOption = 0
        Else
            If rbDFa.Checked = True Then
                settings.AutomaticImageOption = ZoneResultDisplays.CBDM_DFa
            End If
            If rbUDIs.Checked = True Then
                settings.AutomaticImageOption = ZoneResultDisplays.CBDM_UDIs
            End If
            If rbUDIa.Checked = True Then
                settings.AutomaticImageOption = ZoneResultDisplays.CBDM_UDIa
            End If
            If rbUDIt.Checked = True Then
                settings.AutomaticImageOption = ZoneResultDisplays.CBDM_UDIt
            End If
            If rbUDIe.Checked = True Then
                settings.AutomaticImageOption = ZoneResultDisplays.CBDM_UDIe
            End If
            If rbCompliant.Checked = True Then
                settings.AutomaticImageOption = ZoneResultDisplays.compliant
            End If

        End If

        ' Built last, after every check has passed, and opened read-only from the same document
        ' the results came from.
        settings.tbdGen = New objTBDGen(curT3D)
        settings.tbdGen.GenerateTBD(openMode.tReadOnly, True)

        Return True
    End Function

    Public Function Populate(t3dfiles As List(Of String)) As Boolean
        ' ReleaseT3D is hooked to the wizard's Back event so the COM document is let go when the
        ' user leaves this page backwards.
        AddHandler reportGlobals.frm.wzdReport.Back, AddressOf ReleaseT3D
        ' Disables the panel and locks Back while loading, so the user cannot leave during the COM
        ' calls; both are undone at the end.
        reportGlobals.frm.SafeInvoke(Sub()
                                         Me.Enabled = False
                                         reportGlobals.frm.wzdReport.LockBackBtn()
                                     End Sub)

        ' Only the first file in the list is used, both to open the document and to fill the path
        ' and name fields.
        Dim ft As String = t3dfiles.Item(0)

        ' A document that is already set, such as the global one, is reused and the file is not
        ' reopened.
        If curT3D Is Nothing Then
            curT3D = Nothing
            ' Creating the COM document is wrapped in RetryAction with 5 and 100 as its arguments;
            ' if Open then fails, Populate returns False.
            RetryAction(Sub()
                            curT3D = New T3DDocumentClass()
                        End Sub, 5, 100)
            If Not (curT3D.Open(ft)) Then Return False
        End If

        settings.FilePath_Field = t3dfiles.Item(0)
        settings.T3DFileName_Field = IO.Path.GetFileNameWithoutExtension(t3dfiles.Item(0))

        treeModelAvailable = New TreeModel()
        treeModelIncluded = New treeModelIncluded()

        tvwReportZones.Model = treeModelIncluded
        tvwZones.Model = treeModelAvailable

        ' Only CBDM data index 0 is read; every calculation it yields is treated as a normal
        ' calculation.
        Dim tData As WrCBDM_Data = curT3D.GetCBDMData(0)

        If Not tData Is Nothing Then
            Dim calcData As New CBDMData(tData, curT3D)

            For Each c In calcData.Calcs
                Dim calc As objNormalCBDMCalc = c
                Me.SafeInvoke(Sub()
                                  CalcsList.Items.Add(New nodeCalc(calc, True))
                              End Sub)
            Next

        End If

        ' LEED calculations come from a separate scan of daylight calculation groups and are added
        ' after the normal ones.
        ExtractLeedOption2Data(CalcsList, curT3D)

        Me.SafeInvoke(Sub()
                          If CalcsList.Items.Count > 0 Then

                              ' Selecting the first entry raises SelectedIndexChanged, which fills
                              ' the available tree with that calculation.
                              CalcsList.SelectedIndex = 0
                          End If
                      End Sub)


        tvwZones.ExpandAll()

        tvwReportZones.ExpandAll()

        reportGlobals.frm.SafeInvoke(Sub()
                                         Me.Enabled = True
                                         reportGlobals.frm.wzdReport.UnlockBackBtn()
                                     End Sub)

        Return True
    End Function

    Private Sub ExtractLeedOption2Data(items As ComboBox, curT3D As T3DDocument)
        ' Group indices start at 1, and the scan runs until a lookup returns Nothing or throws.
        Dim i As Integer = 1
        Dim cUnknown As TAS3D.ILW_GroupCalculation

        Do
            cUnknown = TryGetDaylightCalculationGroup(curT3D, i)
            If cUnknown Is Nothing Then Exit Do

            ' Only groups whose CalculationType keyword equals LEED_Opt_2_V1 exactly are added;
            ' other groups are skipped but the scan goes on.
            If cUnknown.GetKeyword("CalculationType") = "LEED_Opt_2_V1" Then

                Me.SafeInvoke(Sub()
                                  items.Items.Add(New nodeCalc(New objLEEDCBDMCalc(cUnknown, curT3D), True))
                              End Sub)
            End If

            i += 1
        Loop


    End Sub

    Private Function TryGetDaylightCalculationGroup(curT3D As T3DDocument, i As Integer) As TAS3D.ILW_GroupCalculation
        ' Any exception from the lookup is turned into Nothing, which the caller uses as the end
        ' of the group list.
        Try
            Return curT3D.GetDaylightCalculationGroup(i)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub tvwZones_Right_Click(sender As Object, e As MouseEventArgs) Handles tvwReportZones.MouseClick
        If e.Button = MouseButtons.Right Then
            If tvwReportZones.SelectedNodes.Count > 0 Then


                ' Automatic images make the manual image items pointless, so all three are
                ' disabled.
                If chkbxImgAutomatic.Checked Then
                    SetImageToolstrip.Enabled = False
                    SetImagesFromFolderToolStripMenuItem.Enabled = False
                    PreviewImageToolStripMenuItem.Enabled = False
                Else
                    ' The count is of zone results, not tree rows. One selected calculation row
                    ' with three zones counts as 3, which enables only the folder item.
                    Dim selectedNodes As List(Of nodeResult) = getSelectednodeZones()
                    If selectedNodes.Count > 1 Then
                        PreviewImageToolStripMenuItem.Enabled = False
                        SetImagesFromFolderToolStripMenuItem.Enabled = True
                        SetImageToolstrip.Enabled = False
                    ElseIf selectedNodes.Count = 1 Then
                        SetImageToolstrip.Enabled = True
                        SetImagesFromFolderToolStripMenuItem.Enabled = False
                        PreviewImageToolStripMenuItem.Enabled = True


                    End If
                End If
                cmsRightClick.Show(TryCast(sender, Control), e.Location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when no rows are selected. A selected calculation contributes its direct
    ''' child results, and a child already in the list is not added a second time.
    ''' </summary>
    Private Function getSelectednodeZones() As List(Of nodeResult)

        If tvwReportZones.SelectedNodes.Count <= 0 Then Return Nothing
        Dim listNodeZones As List(Of nodeResult) = New List(Of nodeResult)
        For Each n In tvwReportZones.SelectedNodes
            If n.Tag.GetType Is GetType(nodeResult) Then
                listNodeZones.Add(TryCast(n.Tag, nodeResult))
            ElseIf n.Tag.GetType Is GetType(nodeCalc) Then
                For Each m In TryCast(n.Tag, nodeCalc).Nodes
                    If Not listNodeZones.Contains(m) Then listNodeZones.Add(m)
                Next
            End If
        Next
        Return listNodeZones

    End Function

    Private Sub SetImageToolstrip_Click(sender As Object, e As EventArgs) Handles SetImageToolstrip.Click
        Dim selectedNodes As List(Of nodeResult) = getSelectednodeZones()

        ' Exactly one zone must resolve from the selection, matching the state in which the
        ' right-click menu enables this item.
        If selectedNodes.Count <> 1 Then Exit Sub

        Dim fileDialog As OpenFileDialog = New OpenFileDialog()
        fileDialog.Filter = "Image files (*.jpg, *.jpeg, *.bmp, *.png) | *.jpg; *.jpeg; *.bmp; *.png"

        If (fileDialog.ShowDialog() = DialogResult.OK) Then
            ' The bitmap is disposed as soon as setZoneImage returns.
            Using bmp As New System.Drawing.Bitmap(fileDialog.FileName)
                selectedNodes(0).Result.setZoneImage(bmp)
            End Using

            ' Repaints the tree so the new image shows for the zone.
            tvwReportZones.Invalidate()

        End If

    End Sub

    Private Sub SetImagesFromFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetImagesFromFolderToolStripMenuItem.Click
        Dim folderDialog As FolderBrowserDialog = New FolderBrowserDialog()

        If (folderDialog.ShowDialog() = DialogResult.OK) Then
            Dim foundImages As List(Of String) = getImagesFromFolder(folderDialog.SelectedPath)
            Dim selectedZones As List(Of nodeResult) = getSelectednodeZones()

            For Each n In selectedZones
                For Each f In foundImages
                    ' Matches by file name without extension, ignoring case, against the zone
                    ' name. The first match wins, and zones with no match keep their current
                    ' image.
                    If System.String.Compare(IO.Path.GetFileNameWithoutExtension(f), n.Name, True) = 0 Then
                        Using bmp As New System.Drawing.Bitmap(f)
                            CType(n.Result, objNormalCBDMResult).setZoneImage(bmp)
                        End Using
                        Exit For
                    End If
                Next
            Next

        End If

    End Sub

    Private Sub PreviewImageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewImageToolStripMenuItem.Click
        Dim selectedZones As List(Of nodeResult) = getSelectednodeZones()

        If selectedZones.Count <> 1 Then Exit Sub

        Dim imgPreview As frmPreviewImage = New frmPreviewImage(selectedZones(0).Result.zoneImage)
        imgPreview.StartPosition = FormStartPosition.CenterParent
        imgPreview.ShowDialog()
    End Sub

    ''' <summary>
    ''' Searches only the folder itself, not subfolders. Extensions are compared in lower case, so
    ''' photo.PNG is found, and the list includes gif and tiff even though the single-image dialog
    ''' does not offer them.
    ''' </summary>
    Public Shared Function getImagesFromFolder(folderPath As String) As List(Of String)
        If Not Directory.Exists(folderPath) Then
            Throw New DirectoryNotFoundException("The directory does not exist: " & folderPath)
        End If

        Dim dirInfo As New DirectoryInfo(folderPath)

        ' Define the extensions of image files you are interested in
        Dim imageExtensions As String() = {".jpg", ".jpeg", ".png", ".gif", ".tiff", ".bmp"}

        ' Get all files with the specified extensions
        Dim imageFiles As FileInfo() = dirInfo.GetFiles().Where(Function(f) imageExtensions.Contains(f.Extension.ToLower())).ToArray()

        Dim imagePaths As New List(Of String)
        For Each imageFile As FileInfo In imageFiles
            imagePaths.Add(imageFile.FullName)
        Next
        Return imagePaths
    End Function

    ''' <summary>
    ''' Find first path that contains the completed word find string
    ''' </summary>
    ''' <param name="findString"></param>
    ''' <param name="listPaths"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getPathContainingString(findString As String, listPaths As List(Of String)) As String
        ' Needs a whole, case-insensitive match on the file name without extension: for office1,
        ' imgs\Office1.png matches but imgs\office10.png does not. Empty inputs and no match both
        ' return an empty string.
        If findString.Length = 0 Then Return ""
        If listPaths.Count = 0 Then Return ""
        For Each f As String In listPaths
            If String.Compare(IO.Path.GetFileNameWithoutExtension(f), findString, True) = 0 Then
                Return f
            End If

        Next
        Return ""

    End Function

    Private Sub CalcsList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CalcsList.SelectedIndexChanged
        ' Empties the available model one node at a time, then shows only the selected
        ' calculation, which must be a tree node.
        Do Until treeModelAvailable.Nodes.Count = 0
            treeModelAvailable.Nodes.RemoveAt(0)
        Loop

        treeModelAvailable.Nodes.Add(CType(CalcsList.SelectedItem, CYDAFEN.Controls.Tree.Node))
        tvwZones.ExpandAll()
    End Sub

    Private Sub RemoveImagesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveImagesToolStripMenuItem.Click
        Dim selectedZones As List(Of nodeResult) = getSelectednodeZones()

        ' Only zones that currently have an image are cleared; the repaint below updates the tree.
        For Each z In selectedZones
            If Not z.Result.zoneImage Is Nothing Then
                z.Result.clearZoneImage()
            End If
        Next

        tvwReportZones.Invalidate()

    End Sub

#Region "drag drop"

    ''' <summary>
    ''' Set only while DoDragDropSelectedNodes runs, so the DragOver handlers can tell which tree
    ''' started the drag. It is Nothing for drags from anywhere else.
    ''' </summary>
    Private dragSource As TreeViewAdv

    Private Sub tvwZonesDrag(sender As Object, e As ItemDragEventArgs) Handles tvwZones.ItemDrag

        dragSource = tvwZones
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    Private Sub tvwReportZonesDrag(sender As Object, e As ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = tvwReportZones

        tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    Private Sub tvwReportZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragOver
        ' A move is shown only for drags from the available tree. Drags within this tree or from
        ' outside get no effect.
        If dragSource Is tvwZones Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub tvwZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwZones.DragOver
        If dragSource Is tvwReportZones Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub tvwIncludedDrop(sender As Object, e As EventArgs) Handles tvwReportZones.DragDrop

        'add the new zone nodes to the report model
        Dim itemList As List(Of nodeResult) = getSelectedNodeResults(tvwZones)

        ' The first dragged result sets the calculation type for the whole drop; the LEED check
        ' below is a case-insensitive search for leed in that string.
        Dim enrout As String = itemList.First.CalculationType

        Dim LEEDCalc As Boolean = enrout.ToLower.Contains("leed")

        'refuse to mix calculation types in the report
        For Each n In Me.treeModelIncluded.Nodes
            If Not n.Nodes.Count = 0 Then
                For Each m In n.Nodes
                    Dim s As String = CType(m, nodeResult).CalculationType

                    If Not s.Equals(enrout) Then
                        MessageBox.Show($"Mismatch: {s} CBDM calculations cannot be mixed with {enrout} calculations.", "Report Type Mismatch", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Next
            End If
        Next

        For Each n In itemList
            'add if calc not already included
            If Not treeModelIncluded.hasCalc(n.nodeCalc) Then
                treeModelIncluded.addCalc(CType(n.nodeCalc, nodeCalc))
            End If

            CType(treeModelIncluded.getAntiCalc(n.nodeCalc), nodeCalc).Nodes.Add(n)

        Next

        ' Runs after each successful drop so the image options follow the type just included.
        RefreshImageOptions(LEEDCalc)

        tvwReportZones.ExpandAll()

    End Sub

    Private Sub RefreshImageOptions(LEEDCalc As Boolean)
        displayingLEEDCalcs = LEEDCalc
        ' For LEED, the compliant option is forced on and every other radio button is disabled.
        ' For other types, compliant is disabled, and a compliant choice falls back to UDIt. The
        ' time fraction box is used only by non-LEED calculations.
        If LEEDCalc Then
            If chkbxImgAutomatic.Checked Then

                rbCompliant.Enabled = True
                rbCompliant.Checked = True

                rbDFa.Enabled = Not (rbCompliant.Enabled)
                rbUDIa.Enabled = Not (rbCompliant.Enabled)
                rbUDIs.Enabled = Not (rbCompliant.Enabled)
                rbUDIe.Enabled = Not (rbCompliant.Enabled)
                rbUDIt.Enabled = Not (rbCompliant.Enabled)

            End If

            tbxTimeFraction.Enabled = False
        Else
            If chkbxImgAutomatic.Checked Then

                rbCompliant.Enabled = False

                If rbCompliant.Checked Then
                    rbUDIt.Checked = True
                End If

                rbDFa.Enabled = Not (rbCompliant.Enabled)
                rbUDIa.Enabled = Not (rbCompliant.Enabled)
                rbUDIs.Enabled = Not (rbCompliant.Enabled)
                rbUDIe.Enabled = Not (rbCompliant.Enabled)
                rbUDIt.Enabled = Not (rbCompliant.Enabled)


            End If
            tbxTimeFraction.Enabled = True
        End If
    End Sub

    'the dictionary that matches result nodes to their parent nodes
    Public Shared availableParentNodeLookup As Dictionary(Of nodeResult, nodeZoneSet) = New Dictionary(Of nodeResult, nodeZoneSet)

    Private Sub tvwAvailableDrop(sender As Object, e As EventArgs) Handles tvwZones.DragDrop

        'remove the new zone nodes from the report model node and put them in the parent node

        Dim itemList As List(Of nodeResult) = getSelectedNodeResults(tvwReportZones)

        For Each n In itemList
            ' Adds each result back under its original zone set node.
            availableParentNodeLookup(n).Nodes.Add(CType(n, Node))
        Next

    End Sub

    'Recusively gets node's results nodes if they have any
    Private Function getSelectedNodeResults(tv As TreeViewAdv) As List(Of nodeResult)

        ' For each selected row, gathers every result below its node, and also the node itself
        ' when it is a result.
        Dim treeNodeAdvs As ReadOnlyCollection(Of CYDAFEN.Controls.Tree.TreeNodeAdv) = tv.SelectedNodes

        Dim outList As List(Of nodeResult) = New List(Of nodeResult)
        For Each selectedNode In treeNodeAdvs

            Dim nodeList As List(Of nodeResult) = getNodeResults(TryCast(selectedNode.Tag, Node))

            'the selected node itself, if it is a nodeResult node
            Dim x As nodeResult = TryCast(selectedNode.Tag, nodeResult)

            If Not x Is Nothing Then outList.Add(x)

            For Each n In nodeList
                outList.Add(n)
            Next
        Next
        Return outList

    End Function

    ''' <summary>
    ''' Has no declared return type, but always returns a List(Of nodeResult). It covers everything
    ''' below each top-level node, not the top-level nodes themselves.
    ''' </summary>
    Private Function getNodeResults(model As TreeModel)
        Dim output As List(Of nodeResult) = New List(Of nodeResult)
        For Each n In model.Nodes
            output.AddRange(getNodeResults(n))
        Next
        Return output
    End Function

    ''' <summary>
    ''' Depth-first: each child that is a result is added before its own descendants. For calc, then
    ''' zoneSet, then zones A and B, the output is A, B, because zoneSet is walked but is not a
    ''' result.
    ''' </summary>
    Private Function getNodeResults(parentNode As Node) As List(Of nodeResult)

        Dim output As List(Of nodeResult) = New List(Of nodeResult)
        If Not parentNode.Nodes Is Nothing Then
            For Each n In parentNode.Nodes
                Dim outList As List(Of nodeResult) = getNodeResults(n)

                Dim nodeCalc As nodeResult = TryCast(n, nodeResult)

                If Not nodeCalc Is Nothing Then output.Add(nodeCalc)

                For Each m In outList
                    If Not m Is Nothing Then output.Add(m)
                Next
            Next
        End If

        Return output

    End Function


#End Region

    Private Sub tbxTimeFraction_LostFocus(sender As Object, e As EventArgs) Handles tbxTimeFraction.LostFocus

        Dim txtBox As TextBox = CType(sender, TextBox)

        Dim input As String = txtBox.Text

        Dim isValidInteger As Boolean
        Dim parsedInteger As Integer

        ' Text that already shows %, such as 50%, fails to parse, so leaving the box unchanged
        ' puts back the stored value.
        isValidInteger = Integer.TryParse(input, parsedInteger)

        ' For example, 75 is stored and shown as 75%, while 120, 7.5 or abc all bring back the
        ' previous value, such as 50%.
        If isValidInteger AndAlso parsedInteger >= 0 AndAlso parsedInteger <= 100 Then
            timeFractionField = parsedInteger
            txtBox.Text = parsedInteger & "%"
        Else
            txtBox.Text = timeFractionField & "%"
        End If


    End Sub

    Private Sub tbxTimeFraction_TextChanged(sender As Object, e As EventArgs)
        ' Strips any % before putting it back, so a box showing 40% gives the tooltip
        ' DA(TargetIlluminance/40%).
        ttTimeFraction.SetToolTip(CType(sender, Control), "DA(TargetIlluminance/" & tbxTimeFraction.Text.Replace("%", "") & "%)")
    End Sub

    ''' <summary>
    ''' Empty overload; the drop work for this tree is done in the EventArgs overload above.
    ''' </summary>
    Private Sub tvwIncludedDrop(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragDrop

    End Sub

    ''' <summary>
    ''' Empty overload; putting results back in the available tree is done in the EventArgs overload
    ''' above.
    ''' </summary>
    Private Sub tvwAvailableDrop(sender As Object, e As DragEventArgs) Handles tvwZones.DragDrop

    End Sub


    Private Sub chkbxImgAutomatic_CheckedChanged(sender As Object, e As EventArgs) Handles chkbxImgAutomatic.CheckedChanged
        ' UDI and DFa options can be used only for non-LEED reports and compliant only for LEED
        ' reports, and all of them only while automatic images are on.
        rbDFa.Enabled = chkbxImgAutomatic.Checked AndAlso Not displayingLEEDCalcs
        rbUDIa.Enabled = chkbxImgAutomatic.Checked AndAlso Not displayingLEEDCalcs
        rbUDIs.Enabled = chkbxImgAutomatic.Checked AndAlso Not displayingLEEDCalcs
        rbUDIt.Enabled = chkbxImgAutomatic.Checked AndAlso Not displayingLEEDCalcs
        rbUDIe.Enabled = chkbxImgAutomatic.Checked AndAlso Not displayingLEEDCalcs
        rbCompliant.Enabled = chkbxImgAutomatic.Checked AndAlso displayingLEEDCalcs

        If chkbxImgAutomatic.Checked Then
            ' Column 1 is hidden while images are automatic and shown when images are set by hand.
            tvwReportZones.Columns.Item(1).IsVisible = False
        Else
            tvwReportZones.Columns.Item(1).IsVisible = True
        End If

        If Not displayingLEEDCalcs Then
            ' Makes sure one non-LEED option is always chosen, with UDIt as the default; for LEED,
            ' compliant simply follows the checkbox.
            If Not rbDFa.Checked AndAlso Not rbUDIa.Checked AndAlso Not rbUDIs.Checked AndAlso Not rbUDIt.Checked AndAlso Not rbUDIe.Checked Then
                rbUDIt.Checked = True
            End If

        Else
            rbCompliant.Checked = chkbxImgAutomatic.Checked

        End If


    End Sub


    Private Sub ReleaseT3D()
        If Not curT3D Is Nothing Then
            ' Frees the COM document and clears the field, so a later Populate opens the file
            ' again instead of reusing a freed object.
            ClearCOMObject(curT3D)
            curT3D = Nothing
        End If
    End Sub
End Class
