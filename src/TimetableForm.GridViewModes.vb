' Fills the form's timetable grid in its different views. Row 0 holds column titles, columns 0 and
' 1 label five blocks of MaxLoad hour rows, and each column from 2 on holds one class or one
' teacher. In the class view ScheduleData.RenderGrid fills the cells. The teacher view is written
' here cell by cell from each Teachers entry, with text and colour chosen by the two check boxes
' and the columns limited by FilterCombo. ApplyMode and the radio click handlers set the view and
' filters; RefreshGrid handles both check boxes, so changing either one rebuilds the grid, and
' every layout here depends on ScheduleData.Plan.MaxLoad, which the slot toggle button sets to 10.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the grid whenever BranchesCheckBox changes. Row 0 holds column titles, column 0 the
    ''' day name and column 1 the hour label, and each day takes MaxLoad rows from row 1 on. The
    ''' grid must already have 1 + 5 * MaxLoad rows and enough columns, or the cell writes fail.
    ''' </summary>
    Private Sub RefreshGrid(ByVal sender As Object, ByVal e As EventArgs) Handles BranchesCheckBox.CheckedChanged, IncludeTeachersCheckBox.CheckedChanged
        ' Clear empties the grid before anything is written, so the whole layout is rebuilt from
        ' scratch on every call, starting with the corner title.
        ScheduleGrid.Clear()
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")

        For i As Integer = 0 To 4
            For l As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                ' The row is i * MaxLoad + l + 1, where the + 1 skips the title row. With MaxLoad
                ' 6, the first hour of the second day (i 1, l 0) lands on row 7 and is labelled
                ' "1. Saat".
                ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 1, l + 1 & ". Saat")
                ' Every row of a day gets the same day name, and the merge flag set on column 0
                ' after the loop lets these equal neighbours show as one tall cell.
                ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 0, ScheduleData.Week.Names(i))
            Next l
        Next i
        ScheduleGrid.set_MergeCol(0, True)

        ' The two radio tests are separate Ifs, not If/Else. If both were checked, the teacher
        ' block would clear and replace the class view; if neither is checked, only the labels
        ' written above remain.
        If BranchColumnRadio.Checked Then
            ' Columns here are classes, one per Branches entry, starting at column 2.
            For sutun As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Branches(sutun).Title)
            Next sutun
            ' In the class view the cells are filled by RenderGrid with mode 1, and this method
            ' reads neither check box itself.
            ScheduleData.RenderGrid(1, "qwpozm")
        End If
        If ByTeacherRadio.Checked Then
            Dim slot As Integer
            Dim cellText As String

            ' Redraw stays off through all the cell writes below and is turned back on only at the
            ' end of this block, so the grid is painted once.
            Instance.ScheduleGrid.Redraw = False
            ' Clearing again and rewriting the labels inside the Redraw-off section keeps this
            ' block independent of whatever the grid held before.
            ScheduleGrid.Clear()
            ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
            ScheduleGrid.set_MergeCol(0, True)
            For i As Integer = 0 To 4
                For l As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 1, l + 1 & ". Saat")
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 0, ScheduleData.Week.Names(i))
                Next l
            Next i
            ' Columns here are rooms, one per Teachers entry, at column room + 2.
            For sutun As Int16 = 0 To ScheduleData.Plan.TeacherCount - 1
                ' Teacher titles start at column 2, matching the room + 2 column used below for
                ' that teacher's cells.
                ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Teachers(sutun).Teacher)
            Next sutun

            ' Index 0 shows every teacher. Any other index, including -1 when nothing is selected,
            ' takes the Else branch, where only teachers whose Subject equals SelectedItem get
            ' cells.
            If FilterCombo.SelectedIndex = 0 Then
                ' At most one of the three following tests holds for a given pair of box states.
                ' With both boxes unchecked none of them runs, and the teacher columns stay empty
                ' under their headers.
                If Instance.IncludeTeachersCheckBox.Checked And Not Instance.BranchesCheckBox.Checked Then
                    For room As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                        For gun As Byte = 0 To 4
                            For saat As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                                ' Slots in the data arrays advance 10 per day whatever MaxLoad
                                ' is, so this reduces to gun * 10 + saat, while the grid row below
                                ' advances MaxLoad per day. With 8 hours, day 2 hour 3 reads
                                ' slot 23 and writes grid row 20. Days stay apart only while
                                ' MaxLoad is at most 10.
                                slot = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + (10 - ScheduleData.Plan.MaxLoad) * gun
                                cellText = ""
                                ' In this case the cell shows the slot's Texts entry. It is
                                ' written only when Marks is set for the slot, so unmarked hours
                                ' keep the blank left by Clear.
                                cellText = ScheduleData.Teachers(room).Texts(slot)
                                ' The ClassIndex indexes Branches for the colour. A fixed hour
                                ' has -1 there after a reopen or a run, and is left uncoloured.
                                If ScheduleData.Teachers(room).Marks(slot) Then
                                    Instance.ScheduleGrid.set_TextMatrix(CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1, room + 2, cellText)
                                    ' Inside this branch IncludeTeachersCheckBox is checked, so
                                    ' this test always passes and every marked slot is coloured.
                                    If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                        ' CellBackColor acts on the current cell, so Col and Row
                                        ' are first moved to the cell just written, using the same
                                        ' row formula as the text write.
                                        Instance.ScheduleGrid.Col = room + 2
                                        Instance.ScheduleGrid.Row = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1
                                        ' The colour needs two lookups:
                                        ' Teachers(room).Counts(slot) picks a Branches entry, and
                                        ' that entry's Counts at the same slot picks a Courses
                                        ' entry whose Tint is used. For example, values 3 and then
                                        ' 7 give Courses(7).Tint.
                                        If Not ScheduleData.Teachers(room).Counts(slot) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Courses(ScheduleData.Branches(ScheduleData.Teachers(room).Counts(slot)).Counts(slot)).Tint
                                    End If
                                End If
                            Next saat
                        Next gun
                    Next room
                End If
                ' BranchesCheckBox alone shows the teacher, coloured with the class's own colour.
                ' A fixed hour has a ClassIndex of -1 after a reopen or a run, and is left uncoloured.
                If Not Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                    For room As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                        For gun As Byte = 0 To 4
                            For saat As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                                slot = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + (10 - ScheduleData.Plan.MaxLoad) * gun
                                cellText = ""
                                ' In this case Codes, not Texts, supplies the cell text.
                                cellText &= ScheduleData.Teachers(room).Codes(slot)
                                If ScheduleData.Teachers(room).Marks(slot) Then
                                    Instance.ScheduleGrid.set_TextMatrix(CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1, room + 2, cellText)
                                    If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                        Instance.ScheduleGrid.Col = room + 2
                                        Instance.ScheduleGrid.Row = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1
                                        ' Only one lookup is needed here: the Branches entry
                                        ' picked by Counts(slot) supplies the Tint directly.
                                        If Not ScheduleData.Teachers(room).Counts(slot) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Branches(ScheduleData.Teachers(room).Counts(slot)).Tint
                                    End If
                                End If
                            Next saat
                        Next gun
                    Next room
                End If
                ' With both boxes checked a cell reads teacher, a dash, then lesson, coloured from
                ' Assignments through StyleIndex.
                If Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                    For room As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                        For gun As Byte = 0 To 4
                            For saat As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                                slot = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + (10 - ScheduleData.Plan.MaxLoad) * gun
                                ' Here the Marks test comes first, so text is built only for slots
                                ' that will actually be written.
                                If ScheduleData.Teachers(room).Marks(slot) Then
                                    cellText = ""
                                    cellText &= ScheduleData.Teachers(room).Codes(slot)
                                    cellText &= "-"
                                    ' With Codes "AB" and Texts "MAT", the cell reads "AB-MAT".
                                    cellText &= ScheduleData.Teachers(room).Texts(slot)
                                    Instance.ScheduleGrid.set_TextMatrix(CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1, room + 2, cellText)
                                    ' No check-box test guards the colour step here, because both
                                    ' boxes are already known to be checked.
                                    Instance.ScheduleGrid.Col = room + 2
                                    Instance.ScheduleGrid.Row = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1
                                    ' Here the colour goes through Weights: Counts(slot) picks a
                                    ' Branches entry, its Weights at the same slot indexes
                                    ' Assignments, and that entry's Tint is used.
                                    If Not ScheduleData.Teachers(room).Counts(slot) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Assignments(ScheduleData.Branches(ScheduleData.Teachers(room).Counts(slot)).Weights(slot)).Tint
                                End If
                            Next saat
                        Next gun
                    Next room
                End If
            Else
                ' Same as the unfiltered Texts case, but limited to teachers of the selected
                ' subject.
                If Instance.IncludeTeachersCheckBox.Checked And Not Instance.BranchesCheckBox.Checked Then
                    For room As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                        ' A teacher whose Subject differs from the selected item is skipped
                        ' entirely, so that column keeps only its header.
                        If ScheduleData.Teachers(room).Subject = Instance.FilterCombo.SelectedItem Then
                            For gun As Byte = 0 To 4
                                For saat As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                                    slot = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + (10 - ScheduleData.Plan.MaxLoad) * gun
                                    cellText = ""
                                    cellText = ScheduleData.Teachers(room).Texts(slot)
                                    If ScheduleData.Teachers(room).Marks(slot) Then
                                        Instance.ScheduleGrid.set_TextMatrix(CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1, room + 2, cellText)
                                        If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                            Instance.ScheduleGrid.Col = room + 2
                                            Instance.ScheduleGrid.Row = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1
                                            If Not ScheduleData.Teachers(room).Counts(slot) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Courses(ScheduleData.Branches(ScheduleData.Teachers(room).Counts(slot)).Counts(slot)).Tint
                                        End If
                                    End If
                                Next saat
                            Next gun
                        End If
                    Next room
                End If
                ' Same as the unfiltered Codes case, restricted to the selected subject.
                If Not Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                    For room As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                        If ScheduleData.Teachers(room).Subject = Instance.FilterCombo.SelectedItem Then
                            For gun As Byte = 0 To 4
                                For saat As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                                    slot = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + (10 - ScheduleData.Plan.MaxLoad) * gun
                                    cellText = ""
                                    cellText &= ScheduleData.Teachers(room).Codes(slot)
                                    If ScheduleData.Teachers(room).Marks(slot) Then
                                        Instance.ScheduleGrid.set_TextMatrix(CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1, room + 2, cellText)
                                        If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                            Instance.ScheduleGrid.Col = room + 2
                                            Instance.ScheduleGrid.Row = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1
                                            If Not ScheduleData.Teachers(room).Counts(slot) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Branches(ScheduleData.Teachers(room).Counts(slot)).Tint
                                        End If
                                    End If
                                Next saat
                            Next gun
                        End If
                    Next room
                End If
                ' Same as the unfiltered combined case, restricted to the selected subject.
                If Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                    For room As Integer = 0 To ScheduleData.Plan.TeacherCount - 1
                        If ScheduleData.Teachers(room).Subject = Instance.FilterCombo.SelectedItem Then
                            For gun As Byte = 0 To 4
                                For saat As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                                    slot = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + (10 - ScheduleData.Plan.MaxLoad) * gun
                                    If ScheduleData.Teachers(room).Marks(slot) Then
                                        cellText = ""
                                        cellText &= ScheduleData.Teachers(room).Codes(slot)
                                        cellText &= "-"
                                        cellText &= ScheduleData.Teachers(room).Texts(slot)
                                        Instance.ScheduleGrid.set_TextMatrix(CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1, room + 2, cellText)
                                        Instance.ScheduleGrid.Col = room + 2
                                        Instance.ScheduleGrid.Row = CShort(gun * ScheduleData.Plan.MaxLoad) + saat + 1
                                        If Not ScheduleData.Teachers(room).Counts(slot) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Assignments(ScheduleData.Branches(ScheduleData.Teachers(room).Counts(slot)).Weights(slot)).Tint
                                    End If
                                Next saat
                            Next gun
                        End If
                    Next room
                End If
            End If
            ' Redraw is switched back on here, after every filtered and unfiltered case has
            ' finished writing.
            Instance.ScheduleGrid.Redraw = True
        End If
    End Sub

    Private Sub OnHelpLinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles HelpLinkLabel.LinkClicked
        ' The link is marked visited before the attempt, so it shows as visited even when opening
        ' fails.
        HelpLinkLabel.LinkVisited = True
        Try
            ' Only a Win32Exception is caught below, so any other exception thrown by
            ' Process.Start leaves this handler.
            Process.Start("https://help.example/video")
        Catch ex As System.ComponentModel.Win32Exception
            ' No program opens web addresses on this computer: the address is shown instead.
            MsgBox("Tarayıcı açılamadı. Adres: https://help.example/video")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same label layout as the start of RefreshGrid and picks headers by whichever
    ''' radio is checked. It then always fills through RenderGrid with mode 1, even when teacher
    ''' headers were written.
    ''' </summary>
    Private Sub InitializeGrid(ByVal sender As Object, ByVal e As EventArgs)
        ScheduleGrid.Clear()
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")

        For i As Integer = 0 To 4
            For l As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 1, l + 1 & ". Saat")
                ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 0, ScheduleData.Week.Names(i))
            Next l
        Next i
        ScheduleGrid.set_MergeCol(0, True)
        ' Unlike RefreshGrid, neither header loop here is followed by its own fill; both views
        ' share the single RenderGrid call at the end.
        If BranchColumnRadio.Checked Then
            For sutun As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Branches(sutun).Title)
            Next sutun
        End If
        If ByTeacherRadio.Checked Then
            For sutun As Int16 = 0 To ScheduleData.Plan.TeacherCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Teachers(sutun).Teacher)
            Next sutun
        End If
        ScheduleData.RenderGrid(1, "fghbcz")
    End Sub

    Private Sub OnPlaceholderEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OnPanelPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SchedulePanel.Paint

    End Sub

    Private Sub OnClassSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotToggleButton.Click
        ' A SelectedIndex of -1 means no class is chosen, and the click then does nothing.
        If Not BranchComboBox2.SelectedIndex = -1 Then
            Dim ogret As Boolean = False
            ' Setting MaxLoad to 10 makes gun * MaxLoad below match the 10-per-day slot
            ' stride of the data arrays. The change is not undone, so every later grid layout uses
            ' 10 rows per day.
            ScheduleData.Plan.MaxLoad = 10
            ' The combo position is used directly as the Branches index, so the combo items must
            ' be listed in Branches order.
            Dim sth As Short = BranchComboBox2.SelectedIndex
            ' Only slot gun * 10, the first slot of each of the five days, is tested, and the loop
            ' stops at the first active one.
            For gun As Int16 = 0 To 4
                If ScheduleData.Branches(sth).Active((gun * ScheduleData.Plan.MaxLoad) + 0) = True Then
                    ogret = True
                    Exit For
                End If
            Next
            ' If any first slot is active, all five are cleared; otherwise all five are set, so
            ' one click switches the first hour of every day together. With only slot 30 active,
            ' ogret becomes True and slots 0, 10, 20, 30 and 40 are all turned off.
            If ogret = True Then
                For mig As Int16 = 0 To 4
                    UpdateBranchField(ScheduleData.Branches(sth).Title, (mig * ScheduleData.Plan.MaxLoad) + 0, False)
                    ' The button index is the slot index plus 1, so these writes colour
                    ' SlotButtons 1, 11, 21, 31 and 41. QBColor(1) is blue and QBColor(14) is
                    ' light yellow, and ColorTranslator.FromOle turns the OLE value into a Color.
                    SlotButtons((mig * ScheduleData.Plan.MaxLoad) + 1).BackColor = ColorTranslator.FromOle(QBColor(1))
                Next
            Else
                For mig As Int16 = 0 To 4
                    UpdateBranchField(ScheduleData.Branches(sth).Title, (mig * ScheduleData.Plan.MaxLoad) + 0, True)
                    SlotButtons((mig * ScheduleData.Plan.MaxLoad) + 1).BackColor = ColorTranslator.FromOle(QBColor(14))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to the class-column view, then lays out and fills the grid by mode. Modes 0
    ''' and 4 write the full label layout, mode 2 writes only teacher headers, and any other value
    ''' leaves the cleared grid with just the corner title.
    ''' </summary>
    Public Sub ApplyMode(ByVal mode As Short)
        ' Because BranchColumnRadio is checked here, the class-header test under mode 0 always
        ' passes.
        BranchColumnRadio.Checked = True
        BranchFilterComboBox.Enabled = True
        FilterCombo.Enabled = False
        ' The check box caption is set back here; OnTeacherViewClick sets the other caption when
        ' the teacher view is chosen.
        BranchesCheckBox.Text = "Öğretmenler"
        ScheduleGrid.Clear()
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")

        If mode = 0 Then
            For i As Integer = 0 To 4
                For l As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 1, l + 1 & ". Saat")
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 0, ScheduleData.Week.Names(i))
                Next l
            Next i
            ScheduleGrid.set_MergeCol(0, True)
            If BranchColumnRadio.Checked Then
                For sutun As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                    ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Branches(sutun).Title)
                Next sutun
            End If
            If ByTeacherRadio.Checked Then
                For sutun As Int16 = 0 To ScheduleData.Plan.TeacherCount - 1
                    ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Teachers(sutun).Teacher)
                Next sutun
            End If
            ScheduleData.RenderGrid(1, "zippoz")
        End If
        If mode = 4 Then
            For i As Integer = 0 To 4
                For l As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 1, l + 1 & ". Saat")
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 0, ScheduleData.Week.Names(i))
                Next l
            Next i
            ScheduleGrid.set_MergeCol(0, True)
            For sutun As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Branches(sutun).Title)
            Next sutun
            ' Setting a box raises CheckedChanged when its value changes, and RefreshGrid handles
            ' the last two, so it may rebuild the class view and call RenderGrid with mode 1 here.
            ' RenderGrid with mode 4 runs afterwards, so its output is what stays on screen.
            Instance.OverrideCheckBox.Checked = True
            Instance.IncludeTeachersCheckBox.Checked = True
            Instance.BranchesCheckBox.Checked = True
            ScheduleData.RenderGrid(4, "zippoz")
        End If
        ' Mode 2 writes no row or day labels. After the Clear above, only the corner title and,
        ' when ByTeacherRadio is checked, the teacher headers are set before RenderGrid with mode
        ' 5.
        If mode = 2 Then
            If ByTeacherRadio.Checked Then
                For sutun As Int16 = 0 To ScheduleData.Plan.TeacherCount - 1
                    ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Teachers(sutun).Teacher)
                Next sutun
            End If
            ScheduleData.RenderGrid(5, "zippoz")
        End If
    End Sub

    ''' <summary>
    ''' Repeats ApplyMode step for step, with the same mode values and RenderGrid calls, so both
    ''' methods give the same grid only while every change is made to both.
    ''' </summary>
    Public Sub ApplyModeFallback(ByVal mode As Short)
        BranchColumnRadio.Checked = True
        BranchFilterComboBox.Enabled = True
        FilterCombo.Enabled = False
        BranchesCheckBox.Text = "Öğretmenler"
        ScheduleGrid.Clear()
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")

        If mode = 0 Then
            For i As Integer = 0 To 4
                For l As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 1, l + 1 & ". Saat")
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 0, ScheduleData.Week.Names(i))
                Next l
            Next i
            ScheduleGrid.set_MergeCol(0, True)
            If BranchColumnRadio.Checked Then
                For sutun As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                    ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Branches(sutun).Title)
                Next sutun
            End If
            If ByTeacherRadio.Checked Then
                For sutun As Int16 = 0 To ScheduleData.Plan.TeacherCount - 1
                    ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Teachers(sutun).Teacher)
                Next sutun
            End If
            ScheduleData.RenderGrid(1, "zippoz")
        End If
        If mode = 4 Then
            For i As Integer = 0 To 4
                For l As Integer = 0 To ScheduleData.Plan.MaxLoad - 1
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 1, l + 1 & ". Saat")
                    ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + l + 1, 0, ScheduleData.Week.Names(i))
                Next l
            Next i
            ScheduleGrid.set_MergeCol(0, True)
            For sutun As Int16 = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Branches(sutun).Title)
            Next sutun
            Instance.OverrideCheckBox.Checked = True
            Instance.IncludeTeachersCheckBox.Checked = True
            Instance.BranchesCheckBox.Checked = True
            ScheduleData.RenderGrid(4, "zippoz")
        End If
        If mode = 2 Then
            If ByTeacherRadio.Checked Then
                For sutun As Int16 = 0 To ScheduleData.Plan.TeacherCount - 1
                    ScheduleGrid.set_TextMatrix(0, 2 + sutun, ScheduleData.Teachers(sutun).Teacher)
                Next sutun
            End If
            ScheduleData.RenderGrid(5, "zippoz")
        End If
    End Sub

    Private Sub OnResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranchColumnRadio.Click
        ' Clicking BranchColumnRadio lays out the class view through mode 0.
        ApplyMode(0)
        ' CheckState is converted to Boolean: Unchecked (0) gives False, while Checked (1) and
        ' Indeterminate (2) both enable the panel.
        OptionsPanel.Enabled = OverrideCheckBox.CheckState
    End Sub

    ''' <summary>
    ''' Clicking the teacher-column radio turns the view to teacher columns: the teacher filter
    ''' takes over from the branch filter, the reverse of what ApplyMode does, and the second check
    ''' box then shows the branches.
    ''' </summary>
    Private Sub OnTeacherViewClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByTeacherRadio.Click
        BranchFilterComboBox.Enabled = False
        FilterCombo.Enabled = True
        BranchesCheckBox.Text = "Şubeler"
        ' With the default AutoCheck, the radio has already checked itself when Click is raised,
        ' so RefreshGrid takes its teacher path. The combo and caption changes come first so they
        ' are in place for that refresh.
        RefreshGrid(sender, e)
    End Sub
End Class
