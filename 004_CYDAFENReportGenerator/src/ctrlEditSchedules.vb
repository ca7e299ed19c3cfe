''' <summary>
''' Edits the hourly on/off schedules of a TBD document through a combo box, two text boxes and a
''' 24-row list view. PopulateSchedules must run first. It wraps each supplied schedule, opens the
''' document, and ties saving and releasing it to the parent form's closing. Edits go only into the
''' wrappers, held in existingSchedules and newSchedules, until Apply writes them into the
''' document's schedules matched by name and rebuilds both lists. The updatingFields flag keeps the
''' control's own refresh of the text boxes from counting as a user edit.
''' </summary>
Public Class ctrlEditSchedules
    ''' <summary>
    ''' Holds an editable copy of a schedule's name, description and hourly values, plus a dirty
    ''' flag. OriginalName keeps the name the document knows the schedule by, so it can still be
    ''' looked up after a rename.
    ''' </summary>
    Private Class TBDScheduleModFlag
        Private Property _mod As Object
        Private nameField As String
        Private descField As String
        ''' <summary>
        ''' Indexed by hour, 0 to 23, in the code shown.
        ''' </summary>
        Private Values As Boolean()

        Public Property Modified As Boolean
            Get
                Return CType(_mod, Boolean)
            End Get
            Set(ByVal value As Boolean)
                _mod = value
            End Set
        End Property

        Public ReadOnly Property OriginalName As String = Nothing

        Public Sub New(ByVal s As TBDSchedule)
            _mod = False
            nameField = s.Name
            descField = s.Description
            ' The array is assigned by reference, so setValue also changes the source schedule's
            ' Values array.
            Values = s.Values
            OriginalName = nameField
        End Sub

        ''' <summary>
        ''' Used after Apply, and Modified starts False. With NewNameIsOriginalName True the current
        ''' name becomes the lookup key, because the document schedule now carries that name. The
        ''' values array stays shared with s.
        ''' </summary>
        Public Sub New(ByVal s As TBDScheduleModFlag, ByVal NewNameIsOriginalName As Boolean)
            _mod = False
            nameField = s.Name
            descField = s.Description
            Values = s.Values
            If NewNameIsOriginalName Then
                OriginalName = s.Name
            Else
                OriginalName = s.OriginalName
            End If
        End Sub

        Public Property Name As String
            Get
                Return nameField
            End Get
            Set(ByVal value As String)
                nameField = value
                Modified = True
            End Set
        End Property
        Public Property Description As String
            Get
                Return descField
            End Get
            Set(ByVal value As String)
                descField = value
                Modified = True
            End Set
        End Property
        Public Function getValue(ByVal i As Integer) As Object
            Return Values(i)
        End Function
        Public Sub setValue(ByVal i As Integer, ByVal v As Boolean)
            Values(i) = v
            Modified = True
        End Sub

        Public Overrides Function ToString() As String
            Return nameField
        End Function
    End Class

    ''' <summary>
    ''' Suffix for the next added schedule's default name. It only grows, so numbers are not reused
    ''' while the control lives.
    ''' </summary>
    Dim newScheduleInt As Integer = 1

    Dim tbdField As TBD.TBDDocument

    Dim newSchedules As New List(Of TBDScheduleModFlag)
    Dim existingSchedules As New List(Of TBDScheduleModFlag)

    ''' <summary>
    ''' True while OnSelectedScheduleChanged fills the text boxes, so OnNameDescChanged ignores the
    ''' TextChanged events this raises.
    ''' </summary>
    Dim updatingFields As Boolean

    Public Sub PopulateSchedules(ByVal schedules As List(Of TBDSchedule), ByVal tbdDocPath As String)
        For Each s In schedules
            Dim sflag As New TBDScheduleModFlag(s)
            cmbSelectedSched.Items.Add(sflag)
            existingSchedules.Add(sflag)
        Next
        If schedules.Count > 0 Then
            cmbSelectedSched.SelectedIndex = 0
        End If

        ' DirectCast requires Parent to be a Form; otherwise this throws before the document is
        ' opened.
        AddHandler DirectCast(Me.Parent, Form).FormClosing, Sub()
                                                                If tbdField IsNot Nothing Then
                                                                    tbdField.save()
                                                                    tbdField.close()
                                                                    ClearCOMObject(tbdField)
                                                                End If
                                                            End Sub
        tbdField = New TBD.TBDDocument
        If Not tbdField.open(tbdDocPath) Then
            Throw New Exception("Couldn't open the TBD for editing.")
        End If
    End Sub

    Public Sub OnSelectedScheduleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSelectedSched.SelectedIndexChanged
        Dim tbdSch As TBDScheduleModFlag = DirectCast(cmbSelectedSched.SelectedItem, TBDScheduleModFlag)
        lvwSched.Items.Clear()
        updatingFields = True
        If tbdSch Is Nothing Then
            btnRemove.Enabled = False
            txtSchName.Text = ""
            txtSchDesc.Text = ""
            lvwSched.Clear()
            btnApply.Enabled = False
        Else
            txtSchName.Text = tbdSch.Name
            txtSchDesc.Text = tbdSch.Description
            ' Each row is labelled with its hour span, so hr 7 gives "7 - 8", and its subitem
            ' shows 1 for on or 0 for off.
            For hr As Integer = 0 To 23
                With lvwSched.Items.Add(hr.ToString & " - " & (hr + 1).ToString).SubItems
                    .Add(IIf(tbdSch.getValue(hr), 1, 0))
                End With
            Next
            btnApply.Enabled = True
            btnRemove.Enabled = True
        End If
        updatingFields = False

    End Sub

    Private Sub ToggleSelectedScheduleValues()
        If lvwSched.SelectedItems.Count > 0 Then
            For Each r As ListViewItem In lvwSched.SelectedItems
                If r.SubItems(1).Text = "1" Then
                    r.SubItems(1).Text = "0"
                Else
                    r.SubItems(1).Text = "1"
                End If
            Next
        End If
        ' All 24 rows are copied back, not just the toggled ones. The schedule is therefore marked
        ' Modified on every call, even when no rows are selected.
        Dim selSched = DirectCast(cmbSelectedSched.SelectedItem, TBDScheduleModFlag)
        For i = 0 To lvwSched.Items.Count - 1
            selSched.setValue(i, IIf(lvwSched.Items(i).SubItems(1).Text = "1", True, False))
        Next

        ' Entries are matched by OriginalName and replaced with the selected wrapper, which moves
        ' that entry to the end of its list.
        Dim existing = existingSchedules.Find(Function(x) x.OriginalName = selSched.OriginalName)
        If existing IsNot Nothing Then
            existingSchedules.Remove(existing)
            existingSchedules.Add(selSched)
        End If
        Dim newSch = newSchedules.Find(Function(x) x.OriginalName = selSched.OriginalName)
        If newSch IsNot Nothing Then
            newSchedules.Remove(newSch)
            newSchedules.Add(selSched)
        End If

    End Sub

    Private Sub lvwSched_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lvwSched.KeyUp
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            ToggleSelectedScheduleValues()
        End If
    End Sub
    Private Sub lvwSched_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvwSched.DoubleClick
        ToggleSelectedScheduleValues()
    End Sub
    Private Sub OnBtnChangeClicked(ByVal sender As Object, ByVal e As EventArgs) Handles btnChange.Click
        ToggleSelectedScheduleValues()
    End Sub
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Exists only in the wrapper lists until Apply writes it into the document.
        Dim tbdSch As New TBDScheduleModFlag(New TBDSchedule("New Schedule " & newScheduleInt.ToString, reportGlobals.RM.GetString("pnlTSDFrequency_ScheduleDesc")))
        cmbSelectedSched.Items.Add(tbdSch)
        cmbSelectedSched.SelectedItem = tbdSch
        newScheduleInt += 1
        newSchedules.Add(tbdSch)
    End Sub
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' The map reflects the document before this Apply and is never refreshed. The ContainsKey
        ' checks below therefore all pick the same schedules.
        Dim schedules = getSchedules()

        For Each nS In newSchedules
            ' A new schedule whose name already exists in the document is skipped and stays
            ' pending as new.
            If Not schedules.ContainsKey(nS.Name) Then
                Dim sch = tbdField.Building.AddSchedule()
                sch.name = nS.Name
                sch.description = nS.Description
                For h = 0 To 23
                    ' Document values are 1-based: hour 0 goes to values(1) and hour 23 to
                    ' values(24).
                    sch.values(h + 1) = nS.getValue(h)
                Next
            End If
        Next

        For Each eS In existingSchedules.Where(Function(x) x.Modified)
            ' Looked up by the name the schedule had when read or last applied, so a rename still finds its
            ' document schedule. A missing key throws KeyNotFoundException.
            Dim sch = schedules(eS.OriginalName)
            sch.name = eS.Name
            sch.description = eS.Description
            For h = 0 To 23
                sch.values(h + 1) = eS.getValue(h)
            Next
        Next
        ' Applied wrappers are replaced by clean copies whose OriginalName is their current name,
        ' so the next Apply finds them under it.
        existingSchedules = existingSchedules.Select(Function(x) If(x.Modified, New TBDScheduleModFlag(x, True), x)).ToList()

        For Each n In newSchedules
            If Not schedules.ContainsKey(n.Name) Then
                Dim c = New TBDScheduleModFlag(n, True)
                n.Modified = False
                existingSchedules.Add(c)
            End If
        Next

        Dim selName As String = cmbSelectedSched.SelectedItem.Name

        ' Drops the new schedules just written to the document. Ones skipped for a name clash
        ' remain in the list as new.
        newSchedules.RemoveAll(Function(x) Not schedules.ContainsKey(x.Name))

        cmbSelectedSched.Items.Clear()
        For Each c In existingSchedules
            cmbSelectedSched.Items.Add(c)
        Next
        For Each c In newSchedules
            cmbSelectedSched.Items.Add(c)
        Next
        ' Only existingSchedules is searched, so a selected schedule that is still pending as new
        ' is not reselected.
        cmbSelectedSched.SelectedItem = existingSchedules.Find(Function(x) x.Name = selName)

    End Sub
    Private Function getSchedules() As Dictionary(Of String, TBD.schedule)
        Dim schedules As New Dictionary(Of String, TBD.schedule)
        Dim schIndex As Integer = 0
        While True
            Dim schedule As TBD.schedule = tbdField.Building.GetSchedule(schIndex)
            If schedule Is Nothing Then
                Exit While
            Else
                ' Dictionary.Add throws ArgumentException if two document schedules share a name.
                schedules.Add(schedule.name, schedule)
            End If
            schIndex += 1
        End While
        Return schedules
    End Function
    Private Sub OnNameDescChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSchName.TextChanged, txtSchDesc.TextChanged
        Dim tbdSch As TBDScheduleModFlag = DirectCast(cmbSelectedSched.SelectedItem, TBDScheduleModFlag)
        If updatingFields OrElse tbdSch Is Nothing Then Return
        ' Both fields are reassigned when either box changes, and each setter sets Modified.
        tbdSch.Name = txtSchName.Text
        tbdSch.Description = txtSchDesc.Text
    End Sub
End Class
