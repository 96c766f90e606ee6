''' <summary>
''' Keeps the timetable's shared state in module-wide globals, declares the structures that state is
''' built from, and paints that state into the form's schedule grid. Branches, Teachers, Courses and
''' Assignments are linked tables: per-cell values such as Counts, Hours and Weights index one table
''' from another, and RenderGrid skips -1 in those values instead of using it as an index. Cells are
''' numbered as 10 times the block plus the period across five blocks, while the grid packs
''' Plan.MaxLoad rows per block; ToColumn and ToCellIndex convert between the two.
''' IsCourseAvailable, FindGroupIndex and CheckQuota test a placement against Week's groups and each
''' course's quota. Structures with array fields need Initialize before those arrays are indexed.
''' </summary>
Module ScheduleData
    Public LastTickCount As Long
    Public IsLoaded As Boolean
    Public PlaySoundOnFinish As Boolean
    Public BranchConflictCount As Byte
    Public ConflictReportPending As Boolean
    Public TeacherConflictCount As Byte
    Public KeepSearching As Boolean
    Public BestConflictScore As Short
    Public IsCheckingConflicts As Boolean
    Public IsDistributed As Boolean
    Public DistributionStatus As String
    Public CodeList As NameList
    Public LastLog As LogEntry
    Public LogText As String
    Public TitleText As String
    Public IsTraceFileEnabled As Boolean
    Public FilePath As String
    ''' <summary>
    ''' One entry per branch column. RenderGrid reads entries 0 to Plan.BranchCount - 1, so the
    ''' array must be at least that long. Teachers' Counts values also index into it. Each entry's
    ''' per-cell arrays must be allocated by LessonDay.Initialize before any cell is read.
    ''' </summary>
    Public Branches() As LessonDay
    ''' <summary>
    ''' Reached only through a branch cell's Weights value when RenderGrid colours combined views,
    ''' so every Weights value other than -1 must be a valid index here.
    ''' </summary>
    Public Assignments() As CellStyle
    ''' <summary>
    ''' Supplies one grid column per entry in the teacher view, up to Plan.TeacherCount. In the
    ''' branch texts-only view it is also the colour table that a branch cell's Hours value indexes.
    ''' </summary>
    Public Teachers() As RoomGrid
    ''' <summary>
    ''' Indexed by a branch cell's Counts value for colours, and by groupIndex in CheckQuota for the
    ''' subject name and the quota table.
    ''' </summary>
    Public Courses() As DayGroup
    ''' <summary>
    ''' RenderGrid, CheckQuota, ToColumn and ToCellIndex read BranchCount, TeacherCount, MaxLoad and
    ''' Version from this single shared value.
    ''' </summary>
    Public Plan As SchedulePlan
    ''' <summary>
    ''' FindGroupIndex reads the group count and group widths from here, and RenderGrid modes 2 and
    ''' 4 read the number of cells to walk. Codes must hold at least Kind entries.
    ''' </summary>
    Public Week As RoomDefinition
    Public IsInitialized As Boolean
    Public ContactCache As TextRecord
    ''' <summary>
    ''' Each array holds 100 TimeSlot values whose Weights and Flags arrays stay Nothing until that
    ''' element's Initialize runs. The same holds for TeacherConflicts.
    ''' </summary>
    Public BranchConflicts(99) As TimeSlot
    Public TeacherConflicts(99) As TimeSlot
    Public MessageTexts(99) As String
    ''' <summary>
    ''' Holds 1121 ClassRow values. Each one's day arrays are Nothing until its own Initialize runs.
    ''' </summary>
    Public ClassRows(1120) As ClassRow
    Public Symbols(30) As Char

    ''' <summary>
    ''' Returns False when the named course already sits in another cell of the same group on
    ''' Branches(branch), which allows one course per group per entry. slot must be in the same 0-49
    ''' cell index space as Names, because both are passed to FindGroupIndex. Until IsInitialized is
    ''' set, the answer is always True.
    ''' </summary>
    Public Function IsCourseAvailable(ByRef slot As Byte, ByRef branch As Byte, ByRef name As String, ByRef lessonIndex As Byte) As Boolean
        ' The starting True is what the method returns both before initialization and when no
        ' conflicting cell turns up.
        Dim available As Boolean = True
        If IsInitialized Then
            Dim index As Short
            ' The scan includes slot itself. If Names(slot) already equals name, the result is
            ' False even though no other cell holds the course. Exit For stops at the first
            ' conflict, because one is enough to decide.
            For index = 0 To 49
                ' Names entries that were never assigned are Nothing, and VB's string = treats
                ' Nothing as equal to "". An empty name therefore matches every unfilled cell, and
                ' it returns False whenever slot's group has an unfilled cell.
                If Branches(branch).Names(index) = name Then
                    ' Only a match in slot's own group counts. With widths 3, 4 and 5 and slot 8
                    ' (group 2), a match at cell 10 (group 2) gives False, while a match at cell 2
                    ' (group 0) is passed over and the scan continues.
                    If FindGroupIndex(index) = FindGroupIndex(slot) Then
                        available = False
                        Exit For
                    End If
                End If
            Next
        End If
        Return available
    End Function

    ''' <summary>
    ''' Week.Codes holds the width of each consecutive group, and Week.Kind says how many
    ''' groups there are. For example, widths 3, 4 and 5 give the ranges [0,3), [3,7) and [7,12), so
    ''' slot 8 returns 2. A slot past the last group, or a Kind of 0, returns 0, which cannot be
    ''' told apart from the first group.
    ''' </summary>
    Public Function FindGroupIndex(ByRef slot As Byte) As Short
        ' Left at its default of 0 when no range contains slot, which is why an unmatched slot
        ' reports group 0.
        Dim result As Short
        Dim index As Short
        Dim start As Byte = 0
        Dim finish As Byte = 0
        ' Week.Kind is used as the group count, so Week.Codes must be allocated with at least Kind
        ' entries. A Kind of 0 skips the loop entirely.
        For index = 0 To Week.Kind - 1
            ' start and finish are Byte, so the running total of widths must stay within 0 to 255.
            finish = start + Week.Codes(index)
            ' Each range is half-open. With widths 3 and 4, slot 3 fails [0,3), matches [3,7) and
            ' returns 1. Slot 2 returns 0.
            If slot >= start And slot < finish Then
                result = index
                Exit For
            End If
            ' Advancing start by the same width makes it equal to this group's finish, so the
            ' ranges tile with no gaps or overlaps.
            start = start + Week.Codes(index)
        Next
        Return result
    End Function

    ''' <summary>
    ''' mode chooses the layout. Mode 1 draws the five-block layout with colours according to the
    ''' radio buttons and checkboxes. Mode 2 writes every Week cell through ToColumn. Mode 3 writes
    ''' a single cell. Mode 4 always writes branch code and text. Any other mode only toggles
    ''' Redraw. Grid columns are the entity index plus 2 and rows are the offset plus 1, so row 0
    ''' and columns 0 and 1 are never written here.
    ''' </summary>
    Public Sub RenderGrid(ByVal mode As Byte, ByRef message As String)
        ' Turning Redraw off keeps the grid from repainting after each of the many TextMatrix and
        ' colour writes below. It is switched back on at the end.
        TimetableForm.Instance.ScheduleGrid.Redraw = False
        Dim column As Short = 0
        Dim slot As Short = 0
        Dim block As Short
        Dim text As String
        ' Mode 1 visits only periods 0 to MaxLoad - 1 of blocks 0 to 4. Cells whose period is
        ' MaxLoad or more are never drawn in this mode.
        If mode = 1 Then
            ' The branch and teacher views are tested with separate Ifs, not ElseIf. If both
            ' radios reported Checked, both would draw, and the later writes would win.
            If TimetableForm.Instance.BranchColumnRadio.Checked Then
                ' SelectedIndex 0 shows every column. Any other entry limits output to Branches
                ' whose Title equals the selected item. Columns of other branches are skipped, not
                ' cleared.
                If TimetableForm.Instance.BranchFilterComboBox.SelectedIndex = 0 Then
                    ' Codes-only view: colour comes from Courses, indexed by the cell's Counts
                    ' value. With neither checkbox set, mode 1 writes nothing at all.
                    If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And Not TimetableForm.Instance.BranchesCheckBox.Checked Then
                        ' Plan.BranchCount sets the number of branch columns drawn. Column c of
                        ' Branches lands in grid column c + 2.
                        For column = 0 To Plan.BranchCount - 1
                            For block = 0 To 4
                                For slot = 0 To Plan.MaxLoad - 1
                                    text = ""
                                    ' The index block*MaxLoad + slot + (10 - MaxLoad)*block
                                    ' reduces to 10*block + slot. For example, MaxLoad 8, block 2
                                    ' and slot 3 give 16 + 3 + 4 = 23. MaxLoad must stay at most
                                    ' 10, or slot would reach into the next block's cell numbers.
                                    text = Branches(column).Codes(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                    ' The row is block*MaxLoad + slot + 1, so the cell-23 example
                                    ' above goes to row 20, the same as ToColumn(23) + 1. Codes
                                    ' are written for every cell, marked or not, so an empty code
                                    ' overwrites the cell's old text.
                                    TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                    ' Marks gates only the colouring here. The text has already
                                    ' been written regardless of the mark.
                                    If Branches(column).Marks(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) Then
                                        ' Inside this branch IncludeTeachersCheckBox is already
                                        ' known to be checked, so this test holds whenever it is
                                        ' reached. The same is true in every other view below that
                                        ' repeats it.
                                        If TimetableForm.Instance.IncludeTeachersCheckBox.Checked Or TimetableForm.Instance.BranchesCheckBox.Checked Then
                                            ' Col and Row select the cell that the following
                                            ' CellBackColor assignment paints, so both must be set
                                            ' before the colour.
                                            TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                            TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                            ' A marked cell with Counts -1 keeps whatever back
                                            ' colour it had before. Nothing in RenderGrid clears
                                            ' colours, so colours from an earlier render stay on
                                            ' unmarked cells.
                                            If Not Branches(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) = -1 Then TimetableForm.Instance.ScheduleGrid.CellBackColor = Courses(Branches(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                        End If
                                    End If
                                Next
                            Next
                        Next
                    End If
                    ' Texts-only view: colour comes from Teachers, indexed by the cell's Hours
                    ' value.
                    If Not TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                        For column = 0 To Plan.BranchCount - 1
                            For block = 0 To 4
                                For slot = 0 To Plan.MaxLoad - 1
                                    text = ""
                                    ' Appending to "" turns a Nothing entry into an empty string
                                    ' before it reaches the grid.
                                    text &= Branches(column).Texts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                    TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                    If Branches(column).Marks(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) Then
                                        If TimetableForm.Instance.IncludeTeachersCheckBox.Checked Or TimetableForm.Instance.BranchesCheckBox.Checked Then
                                            TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                            TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                            ' The -1 test comes before Teachers is indexed, so a
                                            ' cell without a teacher keeps its old colour instead
                                            ' of failing.
                                            If Not Branches(column).Hours(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) = -1 Then TimetableForm.Instance.ScheduleGrid.CellBackColor = Teachers(Branches(column).Hours(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                        End If
                                    End If
                                Next
                            Next
                        Next
                    End If
                    ' Code and text are joined by a hyphen and written only for marked cells;
                    ' unmarked cells keep their old content. Colour comes from Assignments through
                    ' Weights, and only when the text part is non-empty.
                    If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                        For column = 0 To Plan.BranchCount - 1
                            For block = 0 To 4
                                For slot = 0 To Plan.MaxLoad - 1
                                    text = ""
                                    If Branches(column).Marks(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) Then
                                        text = Branches(column).Codes(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                        ' The hyphen is added unconditionally. A marked cell whose
                                        ' code and text are both empty shows a lone "-", and one
                                        ' with an empty text shows the code with a trailing
                                        ' hyphen. Mode 2 adds the hyphen only when both parts are
                                        ' present.
                                        text &= "-"
                                        text &= Branches(column).Texts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                        TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                        TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                        TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                        ' AndAlso short-circuits, so a Weights value of -1 is
                                        ' never used as an Assignments index, and an empty text
                                        ' skips the Weights read altogether.
                                        If Branches(column).Texts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) <> "" AndAlso Branches(column).Weights(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) <> -1 Then TimetableForm.Instance.ScheduleGrid.CellBackColor = Assignments(Branches(column).Weights(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                    End If
                                Next
                            Next
                        Next
                    End If
                Else
                    ' The filtered branch views repeat the three checkbox combinations, but each
                    ' one draws only columns that pass the Title test.
                    If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And Not TimetableForm.Instance.BranchesCheckBox.Checked Then
                        For column = 0 To Plan.BranchCount - 1
                            ' Each column's Title is compared with the selected item separately,
                            ' so when several branches share that title, all their columns are
                            ' drawn.
                            If Branches(column).Title = TimetableForm.Instance.BranchFilterComboBox.SelectedItem Then
                                For block = 0 To 4
                                    For slot = 0 To Plan.MaxLoad - 1
                                        text = ""
                                        text = Branches(column).Codes(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                        TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                        ' In the filtered codes view, the colour gate is the
                                        ' cell's Hours value rather than Marks. An unmarked cell
                                        ' with a teacher set is coloured too, while the colour
                                        ' itself still comes from Courses through Counts.
                                        If Branches(column).Hours(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) <> -1 Then
                                            If TimetableForm.Instance.IncludeTeachersCheckBox.Checked Or TimetableForm.Instance.BranchesCheckBox.Checked Then
                                                TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                                TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                                TimetableForm.Instance.ScheduleGrid.CellBackColor = Courses(Branches(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                            End If
                                        End If
                                    Next
                                Next
                            End If
                        Next
                    End If
                    If Not TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                        For column = 0 To Plan.BranchCount - 1
                            If Branches(column).Title = TimetableForm.Instance.BranchFilterComboBox.SelectedItem Then
                                For block = 0 To 4
                                    For slot = 0 To Plan.MaxLoad - 1
                                        text = ""
                                        text &= Branches(column).Texts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                        TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                        ' The same Hours gate applies here, and Hours also picks
                                        ' the Teachers tint. Marks plays no part in the filtered
                                        ' texts view.
                                        If Branches(column).Hours(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) <> -1 Then
                                            If TimetableForm.Instance.IncludeTeachersCheckBox.Checked Or TimetableForm.Instance.BranchesCheckBox.Checked Then
                                                TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                                TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                                TimetableForm.Instance.ScheduleGrid.CellBackColor = Teachers(Branches(column).Hours(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                            End If
                                        End If
                                    Next
                                Next
                            End If
                        Next
                    End If
                    If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                        For column = 0 To Plan.BranchCount - 1
                            If Branches(column).Title = TimetableForm.Instance.BranchFilterComboBox.SelectedItem Then
                                For block = 0 To 4
                                    For slot = 0 To Plan.MaxLoad - 1
                                        ' In the filtered combined view only marked cells receive
                                        ' text or colour, so unmarked cells in the matching column
                                        ' keep their old content.
                                        If Branches(column).Marks(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) Then
                                            text = ""
                                            text = Branches(column).Codes(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                            text &= "-"
                                            text &= Branches(column).Texts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                            TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                            TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                            TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                            ' A Weights value of -1 skips colouring. Indexing
                                            ' Assignments with -1 would throw.
                                            If Branches(column).Weights(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) <> -1 Then TimetableForm.Instance.ScheduleGrid.CellBackColor = Assignments(Branches(column).Weights(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                        End If
                                    Next
                                Next
                            End If
                        Next
                    End If
                End If
            End If
            ' Teacher view has one grid column per Teachers entry, and that column count comes
            ' from Plan.TeacherCount, not BranchCount. Teachers(column).Counts(cell) names the
            ' Branches entry the lesson belongs to.
            If TimetableForm.Instance.ByTeacherRadio.Checked Then
                ' The teacher view pairs the checkboxes with the opposite arrays from the branch
                ' view. Here IncludeTeachersCheckBox alone shows Texts and BranchesCheckBox alone
                ' shows Codes, while the branch view does the reverse.
                If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And Not TimetableForm.Instance.BranchesCheckBox.Checked Then
                    ' Plan.TeacherCount sets the number of teacher columns. Teacher t lands in
                    ' grid column t + 2.
                    For column = 0 To Plan.TeacherCount - 1
                        For block = 0 To 4
                            For slot = 0 To Plan.MaxLoad - 1
                                text = ""
                                ' Text is read for every cell but written only when the cell is
                                ' marked. Unmarked teacher cells keep their previous text, unlike
                                ' the branch codes view, which writes every cell.
                                text = Teachers(column).Texts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                If Teachers(column).Marks(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) Then
                                    TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                    If TimetableForm.Instance.IncludeTeachersCheckBox.Checked Or TimetableForm.Instance.BranchesCheckBox.Checked Then
                                        TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                        TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                        ' This is a two-step lookup. Teachers Counts picks the
                                        ' Branches entry, and that entry's Counts at the same
                                        ' cell index picks the Courses colour. Both arrays must
                                        ' therefore share one cell index space.
                                        If Not Teachers(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) = -1 Then TimetableForm.Instance.ScheduleGrid.CellBackColor = Courses(Branches(Teachers(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If
                If Not TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.TeacherCount - 1
                        For block = 0 To 4
                            For slot = 0 To Plan.MaxLoad - 1
                                text = ""
                                text &= Teachers(column).Codes(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                ' A Counts value of -1 (a fixed hour after a reopen or a run) leaves
                                ' the cell uncoloured. It is checked before it indexes Branches.
                                If Teachers(column).Marks(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) Then
                                    TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                    If TimetableForm.Instance.IncludeTeachersCheckBox.Checked Or TimetableForm.Instance.BranchesCheckBox.Checked Then
                                        TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                        TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                        ' Here the tint is taken straight from the referenced
                                        ' Branches entry, not from Courses or Assignments.
                                        If Not Teachers(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) = -1 Then TimetableForm.Instance.ScheduleGrid.CellBackColor = Branches(Teachers(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                    End If
                                End If
                            Next
                        Next
                    Next
                End If
                If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.TeacherCount - 1
                        For block = 0 To 4
                            For slot = 0 To Plan.MaxLoad - 1
                                If Teachers(column).Marks(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) Then
                                    text = ""
                                    ' Code comes before text here, while mode 2's teacher combined
                                    ' view puts Texts first and Codes second.
                                    text &= Teachers(column).Codes(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                    text &= "-"
                                    text &= Teachers(column).Texts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)
                                    TimetableForm.Instance.ScheduleGrid.set_TextMatrix(block * Plan.MaxLoad + slot + 1, column + 2, text)
                                    TimetableForm.Instance.ScheduleGrid.Col = column + 2
                                    TimetableForm.Instance.ScheduleGrid.Row = block * Plan.MaxLoad + slot + 1
                                    ' The style index comes from the referenced Branches entry's
                                    ' Weights at this same cell.
                                    If Not Teachers(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block) = -1 Then TimetableForm.Instance.ScheduleGrid.CellBackColor = Assignments(Branches(Teachers(column).Counts(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Weights(block * Plan.MaxLoad + slot + (10 - Plan.MaxLoad) * block)).Tint
                                End If
                            Next
                        Next
                    Next
                End If
            End If
        End If
        ' Walks cell indices 0 to Week.Count - 1 and maps each one through ToColumn, so
        ' Week.Count must not exceed 50. A cell whose period part is MaxLoad or more lands on
        ' a row of the next block. With MaxLoad 8, cell 9 maps to row 10, the same row as cell 11,
        ' and whichever is written last wins. No colours are set in this mode.
        If mode = 2 Then
            If TimetableForm.Instance.BranchColumnRadio.Checked Then
                ' Mode 2 writes every cell, marked or not, and sets no colours, so back colours
                ' from an earlier mode 1 render stay in place.
                If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And Not TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.BranchCount - 1
                        For slot = 0 To Week.Count - 1
                            text = ""
                            text = Branches(column).Codes(slot)
                            ' slot is at most Week.Count - 1, and Week.Count is a Byte, so
                            ' CByte(slot) stays within 0 to 254.
                            TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                        Next
                    Next
                End If
                If Not TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.BranchCount - 1
                        For slot = 0 To Week.Count - 1
                            text = ""
                            text &= Branches(column).Texts(slot)
                            TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                        Next
                    Next
                End If
                If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.BranchCount - 1
                        For slot = 0 To Week.Count - 1
                            text = ""
                            text = Branches(column).Codes(slot)
                            ' The hyphen appears only when both parts are non-empty. A code with
                            ' an empty text shows just the code, and an empty code with a text
                            ' shows just the text.
                            If Branches(column).Codes(slot) <> "" And Branches(column).Texts(slot) <> "" Then text &= "-"
                            text &= Branches(column).Texts(slot)
                            TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                        Next
                    Next
                End If
                ' With neither checkbox set, both arms of the Locks test write the same
                ' code-hyphen-text string, so Locks does not change the output, and cells with
                ' both parts empty show "-".
                If Not TimetableForm.Instance.IncludeTeachersCheckBox.Checked And Not TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.BranchCount - 1
                        For slot = 0 To Week.Count - 1
                            If Branches(column).Locks(slot) Then
                                text = ""
                                text = Branches(column).Codes(slot)
                                text &= "-"
                                text &= Branches(column).Texts(slot)
                                TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                            Else
                                text = ""
                                text = Branches(column).Codes(slot)
                                text &= "-"
                                text &= Branches(column).Texts(slot)
                                TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                            End If
                        Next
                    Next
                End If
            End If
            ' The teacher view in mode 2 has no case for both checkboxes cleared, so nothing is
            ' written when neither is set.
            If TimetableForm.Instance.ByTeacherRadio.Checked Then
                If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And Not TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.TeacherCount - 1
                        For slot = 0 To Week.Count - 1
                            text = ""
                            text = Teachers(column).Texts(slot)
                            TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                        Next
                    Next
                End If
                If Not TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.TeacherCount - 1
                        For slot = 0 To Week.Count - 1
                            text = ""
                            text &= Teachers(column).Codes(slot)
                            TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                        Next
                    Next
                End If
                If TimetableForm.Instance.IncludeTeachersCheckBox.Checked And TimetableForm.Instance.BranchesCheckBox.Checked Then
                    For column = 0 To Plan.TeacherCount - 1
                        For slot = 0 To Week.Count - 1
                            text = ""
                            ' Texts comes first and Codes second, the reverse of the branch
                            ' combined view. The hyphen is added only when both parts are present.
                            text = Teachers(column).Texts(slot)
                            If Teachers(column).Texts(slot) <> "" And Teachers(column).Codes(slot) <> "" Then text &= "-"
                            text &= Teachers(column).Codes(slot)
                            TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                        Next
                    Next
                End If
            End If
        End If
        ' column and slot are still 0 here, so this only ever reads Branches(0).Marks(0) and
        ' writes it as "True" into row 1, column 2. slot is used directly as the row offset,
        ' without ToColumn.
        If mode = 3 Then
            If Branches(column).Marks(slot) Then
                TimetableForm.Instance.ScheduleGrid.set_TextMatrix(slot + 1, column + 2, CStr(Branches(column).Marks(slot)))
            End If
        End If
        ' Mode 4 ignores the radio buttons and checkboxes. It always fills branch columns with the
        ' same conditional-hyphen text as the mode 2 branch combined view.
        If mode = 4 Then
            For column = 0 To Plan.BranchCount - 1
                For slot = 0 To Week.Count - 1
                    text = ""
                    text = Branches(column).Codes(slot)
                    If Branches(column).Codes(slot) <> "" And Branches(column).Texts(slot) <> "" Then text &= "-"
                    text &= Branches(column).Texts(slot)
                    TimetableForm.Instance.ScheduleGrid.set_TextMatrix(ToColumn(CByte(slot)) + 1, column + 2, text)
                Next
            Next
        End If
        ' Turning Redraw back on lets the grid repaint once with all the writes above.
        TimetableForm.Instance.ScheduleGrid.Redraw = True
    End Sub

    ''' <summary>
    ''' Returns True when the subject of Courses(groupIndex) cannot take span more hours in
    ''' Branches(day). limit and used are outputs that receive the quota and the current count.
    ''' message is set only when True is returned. It begins with a space so the caller can put the
    ''' course name in front of it. For example, with quota 4 and 3 hours placed, a span of 2 gives
    ''' 5 &gt; 4, so the result is True with the second message. A span of 1 gives 4 and passes.
    ''' </summary>
    Public Function CheckQuota(ByRef limit As Byte, ByRef used As Byte, ByRef day As Byte, ByRef groupIndex As Byte, ByVal span As Short, ByRef message As String) As Boolean
        ' Defaults to False, which is what is returned when neither condition below triggers.
        Dim exceeded As Boolean
        Dim quota As Byte
        Dim count As Byte = 0
        Dim index As Byte
        ' Counting matches Names against this subject string, so cells of any course that shares
        ' the same subject count toward the quota.
        Dim subject As String = Courses(groupIndex).Subject
        ' Starts has 4 entries, so Branches(day).Kind - Plan.Version must be between 0 and 3.
        ' The Short quota is stored in a Byte, so it must fit 0 to 255.
        quota = Courses(groupIndex).Starts(Branches(day).Kind - Plan.Version)
        ' limit and used are assigned before either test, so the caller gets both values even when
        ' the result is False.
        limit = quota
        ' All 50 cells of Branches(day) are scanned, whatever group they belong to, so the quota
        ' applies to the whole entry. count is a Byte and at most 50.
        For index = 0 To 49
            If Branches(day).Names(index) = subject Then count = count + 1
        Next
        used = count
        ' A quota of 0 means any count meets it, so the first message is always returned. When
        ' count equals quota, span is not considered at all.
        If count >= quota Then
            exceeded = True
            message = " dersine ait kotası doldu."
        Else
            exceeded = False
            ' This is reached only when count is below quota. The Byte count is widened with the
            ' Short span, and a span of 0 can never trip this test.
            If count + span > quota Then
                exceeded = True
                message = " dersinden 2 saat verilemez. Ders dilimini 1 olarak değiştiriniz."
            End If
        End If
        Return exceeded
    End Function

    Public Sub Reset()
    End Sub

    ''' <summary>
    ''' Converts a cell index, 10 times the block plus the period, to a zero-based grid row offset
    ''' of block times MaxLoad plus the period. With MaxLoad 6, value 34 gives 3*6 + 4 = 22, which
    ''' is grid row 23 after RenderGrid adds 1.
    ''' </summary>
    Public Function ToColumn(ByVal value As Byte) As Short
        Dim column As Short
        ' For values under 10 the block is 0, so the general formula would give the same result.
        If value < 10 Then
            column = value Mod 10
        Else
            column = value \ 10
            column = column * Plan.MaxLoad
            column = column + value Mod 10
        End If
        Return column
    End Function

    ''' <summary>
    ''' Does the inverse of ToColumn. With MaxLoad 6, offset 22 gives (22 \ 6)*10 + 22 Mod 6 = 34.
    ''' The round trip holds only for periods below MaxLoad, and a MaxLoad of 0 makes the integer
    ''' division throw DivideByZeroException.
    ''' </summary>
    Public Function ToCellIndex(ByVal value As Byte) As Short
        Dim index As Short = (value \ Plan.MaxLoad) * 10 + value Mod Plan.MaxLoad
        Return index
    End Function

    ''' <summary>
    ''' Element type of BranchConflicts and TeacherConflicts. Since it is a structure, copying one
    ''' copies the references to its Weights and Flags arrays, so a copy and the original share
    ''' them.
    ''' </summary>
    Public Structure TimeSlot
        Public Code As String
        Public Name As String
        Public StartHour As Short
        Public StartMinute As Short
        Public EndHour As Short
        Public EndMinute As Short
        Public Weights() As Short
        Public Flags() As Boolean
        Public Kind As Byte
        Public Label As String

        ''' <summary>
        ''' Allocates 10 entries, indices 0 to 9, for each array. Until this runs, both arrays are
        ''' Nothing and indexing them throws.
        ''' </summary>
        Public Sub Initialize()
            ReDim Weights(9)
            ReDim Flags(9)
        End Sub
    End Structure

    ''' <summary>
    ''' Entries holds SlotFlag structures, which need no Initialize of their own once the array
    ''' exists.
    ''' </summary>
    Public Structure RecordBatch
        Public Entries() As SlotFlag

        ''' <summary>
        ''' Allocates 50 entries, matching the 0 to 49 cell index range used throughout the module.
        ''' </summary>
        Public Sub Initialize()
            ReDim Entries(49)
        End Sub
    End Structure

    Public Structure NameList
        Public Names() As String

        ''' <summary>
        ''' Allocates 500 names, indices 0 to 499. Every entry starts as Nothing.
        ''' </summary>
        Public Sub Initialize()
            ReDim Names(499)
        End Sub
    End Structure

    Public Structure DayRecord
        <VBFixedArray(4)> Public Days() As LessonRecord
        Public Count As Short
        Public Total As Integer
        Public Enabled As Boolean
        Public Note As String
        Public Level As Byte

        ''' <summary>
        ''' Days gets indices 0 to 3. LessonRecord has no array fields, so its entries are usable at
        ''' once.
        ''' </summary>
        Public Sub Initialize()
            ReDim Days(3)
        End Sub
    End Structure

    Public Structure WeekRecord
        <VBFixedArray(4)> Public Weeks() As LessonSlot
        Public Count As Short
        Public Total As Integer
        Public Enabled As Boolean
        Public Note As String
        Public Level As Byte

        ''' <summary>
        ''' Weeks gets indices 0 to 3 of plain LessonSlot values.
        ''' </summary>
        Public Sub Initialize()
            ReDim Weeks(3)
        End Sub
    End Structure

    Public Structure PairRecord
        <VBFixedArray(2)> Public Pairs() As LessonSlot
        Public Count As Short
        Public Total As Integer
        Public Enabled As Boolean
        Public Note As String
        Public Level As Byte

        ''' <summary>
        ''' Pairs gets two entries, indices 0 and 1.
        ''' </summary>
        Public Sub Initialize()
            ReDim Pairs(1)
        End Sub
    End Structure

    Public Structure WeekdayFlags
        Public Flags() As Byte

        ''' <summary>
        ''' Allocates 10 bytes, indices 0 to 9, all starting at zero.
        ''' </summary>
        Public Sub Initialize()
            ReDim Flags(9)
        End Sub
    End Structure

    ''' <summary>
    ''' Type of the global Plan. Only the count fields, Version and MaxLoad are read elsewhere in
    ''' this module.
    ''' </summary>
    Public Structure SchedulePlan
        Public Room As RoomDefinition
        Public Rows As Byte
        Public Columns As Byte
        ''' <summary>
        ''' Number of branch columns RenderGrid draws. Branches must hold at least this many
        ''' entries.
        ''' </summary>
        Public BranchCount As Byte
        Public AssignmentCount As Byte
        ''' <summary>
        ''' Number of teacher columns RenderGrid draws. Teachers must hold at least this many
        ''' entries.
        ''' </summary>
        Public TeacherCount As Byte
        Public CourseCount As Byte
        Public Offset As Short
        Public Padding() As Byte
        Public Title As String
        Public Subtitle As String
        Public Footer As String
        Public Header As String
        Public Caption As String
        Public Headers() As String
        Public Notes As String
        Public Footnote As String
        ''' <summary>
        ''' Subtracted from a branch's Kind in CheckQuota, so Kind - Version must land on a valid
        ''' Starts index.
        ''' </summary>
        Public Version As Byte
        Public Grades() As NamePair
        Public BackColors() As ColorEntry
        Public TextColors() As ColorEntry
        Public GridColors() As ColorEntry
        Public PaletteColors() As ColorEntry
        Public Subject As String
        Public Teacher As String
        Public Place As String
        Public MinLoad As Short
        ''' <summary>
        ''' Rows per block in the grid. RenderGrid, ToColumn and ToCellIndex all depend on it. It
        ''' must be between 1 and 10 to keep each block's cells within its 10 cell numbers and to
        ''' avoid division by zero.
        ''' </summary>
        Public MaxLoad As Short
        Public Lines() As String
        Public AltLines() As String
        Public HasSavedDistribution As Boolean

        ''' <summary>
        ''' Allocates Lines, AltLines and Headers with 10 entries each, Padding with 4, and the four
        ''' colour tables with 100 entries each, indices 0 to 99. Grades is not allocated here.
        ''' </summary>
        Public Sub Initialize()
            ReDim Lines(9)
            ReDim AltLines(9)
            ReDim Padding(3)
            Padding(0) = 0
            Padding(1) = 0
            Padding(2) = 0
            Padding(3) = 0
            ReDim TextColors(99)
            ReDim BackColors(99)
            ReDim GridColors(99)
            ReDim PaletteColors(99)
            ReDim Headers(9)
            Dim index As Short
            For index = 0 To 99
                TextColors(index).Selected = False
                BackColors(index).Selected = False
                PaletteColors(index).Selected = False
            Next
            ' All four tables receive the same 100 colours in the same order, so an index picks
            ' the same tint from whichever table is read.
            PaletteColors(0).Tint = Color.DarkBlue
            PaletteColors(1).Tint = Color.DarkCyan
            PaletteColors(2).Tint = Color.DarkGoldenrod
            PaletteColors(3).Tint = Color.DarkGray
            PaletteColors(4).Tint = Color.DarkGreen
            PaletteColors(5).Tint = Color.DarkKhaki
            PaletteColors(6).Tint = Color.DarkMagenta
            PaletteColors(7).Tint = Color.DarkOliveGreen
            PaletteColors(8).Tint = Color.DarkOrange
            PaletteColors(9).Tint = Color.DarkOrchid
            PaletteColors(10).Tint = Color.DarkRed
            PaletteColors(11).Tint = Color.DarkSalmon
            PaletteColors(12).Tint = Color.DarkSeaGreen
            PaletteColors(13).Tint = Color.DarkSlateBlue
            PaletteColors(14).Tint = Color.DarkSlateGray
            PaletteColors(15).Tint = Color.DarkViolet
            PaletteColors(16).Tint = Color.Blue
            PaletteColors(17).Tint = Color.Chartreuse
            PaletteColors(18).Tint = Color.Chocolate
            PaletteColors(19).Tint = Color.Crimson
            PaletteColors(20).Tint = Color.DeepPink
            PaletteColors(21).Tint = Color.Firebrick
            PaletteColors(22).Tint = Color.ForestGreen
            PaletteColors(23).Tint = Color.Green
            PaletteColors(24).Tint = Color.IndianRed
            PaletteColors(25).Tint = Color.Indigo
            PaletteColors(26).Tint = Color.LawnGreen
            PaletteColors(27).Tint = Color.LimeGreen
            PaletteColors(28).Tint = Color.Maroon
            PaletteColors(29).Tint = Color.MediumBlue
            PaletteColors(30).Tint = Color.MediumSeaGreen
            PaletteColors(31).Tint = Color.MediumVioletRed
            PaletteColors(32).Tint = Color.MidnightBlue
            PaletteColors(33).Tint = Color.Olive
            PaletteColors(34).Tint = Color.Purple
            PaletteColors(35).Tint = Color.Red
            PaletteColors(36).Tint = Color.SaddleBrown
            PaletteColors(37).Tint = Color.SeaGreen
            PaletteColors(38).Tint = Color.Sienna
            PaletteColors(39).Tint = Color.Tomato
            PaletteColors(40).Tint = Color.Yellow
            PaletteColors(41).Tint = Color.BlueViolet
            PaletteColors(42).Tint = Color.BurlyWood
            PaletteColors(43).Tint = Color.CadetBlue
            PaletteColors(44).Tint = Color.Coral
            PaletteColors(45).Tint = Color.CornflowerBlue
            PaletteColors(46).Tint = Color.DimGray
            PaletteColors(47).Tint = Color.DodgerBlue
            PaletteColors(48).Tint = Color.Fuchsia
            PaletteColors(49).Tint = Color.Gold
            PaletteColors(50).Tint = Color.Goldenrod
            PaletteColors(51).Tint = Color.Gray
            PaletteColors(52).Tint = Color.GreenYellow
            PaletteColors(53).Tint = Color.HotPink
            PaletteColors(54).Tint = Color.LightCoral
            PaletteColors(55).Tint = Color.LightGreen
            PaletteColors(56).Tint = Color.LightSalmon
            PaletteColors(57).Tint = Color.LightSeaGreen
            PaletteColors(58).Tint = Color.LightSlateGray
            PaletteColors(59).Tint = Color.Lime
            PaletteColors(60).Tint = Color.Magenta
            PaletteColors(61).Tint = Color.MediumAquamarine
            PaletteColors(62).Tint = Color.MediumOrchid
            PaletteColors(63).Tint = Color.MediumSpringGreen
            PaletteColors(64).Tint = Color.MediumSlateBlue
            PaletteColors(65).Tint = Color.MediumTurquoise
            PaletteColors(66).Tint = Color.OliveDrab
            PaletteColors(67).Tint = Color.Orange
            PaletteColors(68).Tint = Color.OrangeRed
            PaletteColors(69).Tint = Color.Orchid
            PaletteColors(70).Tint = Color.PaleVioletRed
            PaletteColors(71).Tint = Color.Peru
            PaletteColors(72).Tint = Color.RosyBrown
            PaletteColors(73).Tint = Color.RoyalBlue
            PaletteColors(74).Tint = Color.Salmon
            PaletteColors(75).Tint = Color.SandyBrown
            PaletteColors(76).Tint = Color.SlateGray
            PaletteColors(77).Tint = Color.SpringGreen
            PaletteColors(78).Tint = Color.SteelBlue
            PaletteColors(79).Tint = Color.Tan
            PaletteColors(80).Tint = Color.Teal
            PaletteColors(81).Tint = Color.Turquoise
            PaletteColors(82).Tint = Color.Violet
            PaletteColors(83).Tint = Color.YellowGreen
            PaletteColors(84).Tint = Color.Cyan
            PaletteColors(85).Tint = Color.Khaki
            PaletteColors(86).Tint = Color.LightPink
            PaletteColors(87).Tint = Color.LightSkyBlue
            PaletteColors(88).Tint = Color.MediumPurple
            PaletteColors(89).Tint = Color.NavajoWhite
            PaletteColors(90).Tint = Color.PaleGoldenrod
            PaletteColors(91).Tint = Color.PaleGreen
            PaletteColors(92).Tint = Color.PeachPuff
            PaletteColors(93).Tint = Color.Pink
            PaletteColors(94).Tint = Color.Plum
            PaletteColors(95).Tint = Color.SkyBlue
            PaletteColors(96).Tint = Color.SlateBlue
            PaletteColors(97).Tint = Color.Thistle
            PaletteColors(98).Tint = Color.Wheat
            PaletteColors(99).Tint = Color.Navy
            ' The same sequence as PaletteColors, entry for entry.
            TextColors(0).Tint = Color.DarkBlue
            TextColors(1).Tint = Color.DarkCyan
            TextColors(2).Tint = Color.DarkGoldenrod
            TextColors(3).Tint = Color.DarkGray
            TextColors(4).Tint = Color.DarkGreen
            TextColors(5).Tint = Color.DarkKhaki
            TextColors(6).Tint = Color.DarkMagenta
            TextColors(7).Tint = Color.DarkOliveGreen
            TextColors(8).Tint = Color.DarkOrange
            TextColors(9).Tint = Color.DarkOrchid
            TextColors(10).Tint = Color.DarkRed
            TextColors(11).Tint = Color.DarkSalmon
            TextColors(12).Tint = Color.DarkSeaGreen
            TextColors(13).Tint = Color.DarkSlateBlue
            TextColors(14).Tint = Color.DarkSlateGray
            TextColors(15).Tint = Color.DarkViolet
            TextColors(16).Tint = Color.Blue
            TextColors(17).Tint = Color.Chartreuse
            TextColors(18).Tint = Color.Chocolate
            TextColors(19).Tint = Color.Crimson
            TextColors(20).Tint = Color.DeepPink
            TextColors(21).Tint = Color.Firebrick
            TextColors(22).Tint = Color.ForestGreen
            TextColors(23).Tint = Color.Green
            TextColors(24).Tint = Color.IndianRed
            TextColors(25).Tint = Color.Indigo
            TextColors(26).Tint = Color.LawnGreen
            TextColors(27).Tint = Color.LimeGreen
            TextColors(28).Tint = Color.Maroon
            TextColors(29).Tint = Color.MediumBlue
            TextColors(30).Tint = Color.MediumSeaGreen
            TextColors(31).Tint = Color.MediumVioletRed
            TextColors(32).Tint = Color.MidnightBlue
            TextColors(33).Tint = Color.Olive
            TextColors(34).Tint = Color.Purple
            TextColors(35).Tint = Color.Red
            TextColors(36).Tint = Color.SaddleBrown
            TextColors(37).Tint = Color.SeaGreen
            TextColors(38).Tint = Color.Sienna
            TextColors(39).Tint = Color.Tomato
            TextColors(40).Tint = Color.Yellow
            TextColors(41).Tint = Color.BlueViolet
            TextColors(42).Tint = Color.BurlyWood
            TextColors(43).Tint = Color.CadetBlue
            TextColors(44).Tint = Color.Coral
            TextColors(45).Tint = Color.CornflowerBlue
            TextColors(46).Tint = Color.DimGray
            TextColors(47).Tint = Color.DodgerBlue
            TextColors(48).Tint = Color.Fuchsia
            TextColors(49).Tint = Color.Gold
            TextColors(50).Tint = Color.Goldenrod
            TextColors(51).Tint = Color.Gray
            TextColors(52).Tint = Color.GreenYellow
            TextColors(53).Tint = Color.HotPink
            TextColors(54).Tint = Color.LightCoral
            TextColors(55).Tint = Color.LightGreen
            TextColors(56).Tint = Color.LightSalmon
            TextColors(57).Tint = Color.LightSeaGreen
            TextColors(58).Tint = Color.LightSlateGray
            TextColors(59).Tint = Color.Lime
            TextColors(60).Tint = Color.Magenta
            TextColors(61).Tint = Color.MediumAquamarine
            TextColors(62).Tint = Color.MediumOrchid
            TextColors(63).Tint = Color.MediumSpringGreen
            TextColors(64).Tint = Color.MediumSlateBlue
            TextColors(65).Tint = Color.MediumTurquoise
            TextColors(66).Tint = Color.OliveDrab
            TextColors(67).Tint = Color.Orange
            TextColors(68).Tint = Color.OrangeRed
            TextColors(69).Tint = Color.Orchid
            TextColors(70).Tint = Color.PaleVioletRed
            TextColors(71).Tint = Color.Peru
            TextColors(72).Tint = Color.RosyBrown
            TextColors(73).Tint = Color.RoyalBlue
            TextColors(74).Tint = Color.Salmon
            TextColors(75).Tint = Color.SandyBrown
            TextColors(76).Tint = Color.SlateGray
            TextColors(77).Tint = Color.SpringGreen
            TextColors(78).Tint = Color.SteelBlue
            TextColors(79).Tint = Color.Tan
            TextColors(80).Tint = Color.Teal
            TextColors(81).Tint = Color.Turquoise
            TextColors(82).Tint = Color.Violet
            TextColors(83).Tint = Color.YellowGreen
            TextColors(84).Tint = Color.Cyan
            TextColors(85).Tint = Color.Khaki
            TextColors(86).Tint = Color.LightPink
            TextColors(87).Tint = Color.LightSkyBlue
            TextColors(88).Tint = Color.MediumPurple
            TextColors(89).Tint = Color.NavajoWhite
            TextColors(90).Tint = Color.PaleGoldenrod
            TextColors(91).Tint = Color.PaleGreen
            TextColors(92).Tint = Color.PeachPuff
            TextColors(93).Tint = Color.Pink
            TextColors(94).Tint = Color.Plum
            TextColors(95).Tint = Color.SkyBlue
            TextColors(96).Tint = Color.SlateBlue
            TextColors(97).Tint = Color.Thistle
            TextColors(98).Tint = Color.Wheat
            TextColors(99).Tint = Color.Navy
            ' The same sequence again for BackColors.
            BackColors(0).Tint = Color.DarkBlue
            BackColors(1).Tint = Color.DarkCyan
            BackColors(2).Tint = Color.DarkGoldenrod
            BackColors(3).Tint = Color.DarkGray
            BackColors(4).Tint = Color.DarkGreen
            BackColors(5).Tint = Color.DarkKhaki
            BackColors(6).Tint = Color.DarkMagenta
            BackColors(7).Tint = Color.DarkOliveGreen
            BackColors(8).Tint = Color.DarkOrange
            BackColors(9).Tint = Color.DarkOrchid
            BackColors(10).Tint = Color.DarkRed
            BackColors(11).Tint = Color.DarkSalmon
            BackColors(12).Tint = Color.DarkSeaGreen
            BackColors(13).Tint = Color.DarkSlateBlue
            BackColors(14).Tint = Color.DarkSlateGray
            BackColors(15).Tint = Color.DarkViolet
            BackColors(16).Tint = Color.Blue
            BackColors(17).Tint = Color.Chartreuse
            BackColors(18).Tint = Color.Chocolate
            BackColors(19).Tint = Color.Crimson
            BackColors(20).Tint = Color.DeepPink
            BackColors(21).Tint = Color.Firebrick
            BackColors(22).Tint = Color.ForestGreen
            BackColors(23).Tint = Color.Green
            BackColors(24).Tint = Color.IndianRed
            BackColors(25).Tint = Color.Indigo
            BackColors(26).Tint = Color.LawnGreen
            BackColors(27).Tint = Color.LimeGreen
            BackColors(28).Tint = Color.Maroon
            BackColors(29).Tint = Color.MediumBlue
            BackColors(30).Tint = Color.MediumSeaGreen
            BackColors(31).Tint = Color.MediumVioletRed
            BackColors(32).Tint = Color.MidnightBlue
            BackColors(33).Tint = Color.Olive
            BackColors(34).Tint = Color.Purple
            BackColors(35).Tint = Color.Red
            BackColors(36).Tint = Color.SaddleBrown
            BackColors(37).Tint = Color.SeaGreen
            BackColors(38).Tint = Color.Sienna
            BackColors(39).Tint = Color.Tomato
            BackColors(40).Tint = Color.Yellow
            BackColors(41).Tint = Color.BlueViolet
            BackColors(42).Tint = Color.BurlyWood
            BackColors(43).Tint = Color.CadetBlue
            BackColors(44).Tint = Color.Coral
            BackColors(45).Tint = Color.CornflowerBlue
            BackColors(46).Tint = Color.DimGray
            BackColors(47).Tint = Color.DodgerBlue
            BackColors(48).Tint = Color.Fuchsia
            BackColors(49).Tint = Color.Gold
            BackColors(50).Tint = Color.Goldenrod
            BackColors(51).Tint = Color.Gray
            BackColors(52).Tint = Color.GreenYellow
            BackColors(53).Tint = Color.HotPink
            BackColors(54).Tint = Color.LightCoral
            BackColors(55).Tint = Color.LightGreen
            BackColors(56).Tint = Color.LightSalmon
            BackColors(57).Tint = Color.LightSeaGreen
            BackColors(58).Tint = Color.LightSlateGray
            BackColors(59).Tint = Color.Lime
            BackColors(60).Tint = Color.Magenta
            BackColors(61).Tint = Color.MediumAquamarine
            BackColors(62).Tint = Color.MediumOrchid
            BackColors(63).Tint = Color.MediumSpringGreen
            BackColors(64).Tint = Color.MediumSlateBlue
            BackColors(65).Tint = Color.MediumTurquoise
            BackColors(66).Tint = Color.OliveDrab
            BackColors(67).Tint = Color.Orange
            BackColors(68).Tint = Color.OrangeRed
            BackColors(69).Tint = Color.Orchid
            BackColors(70).Tint = Color.PaleVioletRed
            BackColors(71).Tint = Color.Peru
            BackColors(72).Tint = Color.RosyBrown
            BackColors(73).Tint = Color.RoyalBlue
            BackColors(74).Tint = Color.Salmon
            BackColors(75).Tint = Color.SandyBrown
            BackColors(76).Tint = Color.SlateGray
            BackColors(77).Tint = Color.SpringGreen
            BackColors(78).Tint = Color.SteelBlue
            BackColors(79).Tint = Color.Tan
            BackColors(80).Tint = Color.Teal
            BackColors(81).Tint = Color.Turquoise
            BackColors(82).Tint = Color.Violet
            BackColors(83).Tint = Color.YellowGreen
            BackColors(84).Tint = Color.Cyan
            BackColors(85).Tint = Color.Khaki
            BackColors(86).Tint = Color.LightPink
            BackColors(87).Tint = Color.LightSkyBlue
            BackColors(88).Tint = Color.MediumPurple
            BackColors(89).Tint = Color.NavajoWhite
            BackColors(90).Tint = Color.PaleGoldenrod
            BackColors(91).Tint = Color.PaleGreen
            BackColors(92).Tint = Color.PeachPuff
            BackColors(93).Tint = Color.Pink
            BackColors(94).Tint = Color.Plum
            BackColors(95).Tint = Color.SkyBlue
            BackColors(96).Tint = Color.SlateBlue
            BackColors(97).Tint = Color.Thistle
            BackColors(98).Tint = Color.Wheat
            BackColors(99).Tint = Color.Navy
            ' The same sequence again for GridColors, the one table whose Selected flags the loop
            ' above does not touch.
            GridColors(0).Tint = Color.DarkBlue
            GridColors(1).Tint = Color.DarkCyan
            GridColors(2).Tint = Color.DarkGoldenrod
            GridColors(3).Tint = Color.DarkGray
            GridColors(4).Tint = Color.DarkGreen
            GridColors(5).Tint = Color.DarkKhaki
            GridColors(6).Tint = Color.DarkMagenta
            GridColors(7).Tint = Color.DarkOliveGreen
            GridColors(8).Tint = Color.DarkOrange
            GridColors(9).Tint = Color.DarkOrchid
            GridColors(10).Tint = Color.DarkRed
            GridColors(11).Tint = Color.DarkSalmon
            GridColors(12).Tint = Color.DarkSeaGreen
            GridColors(13).Tint = Color.DarkSlateBlue
            GridColors(14).Tint = Color.DarkSlateGray
            GridColors(15).Tint = Color.DarkViolet
            GridColors(16).Tint = Color.Blue
            GridColors(17).Tint = Color.Chartreuse
            GridColors(18).Tint = Color.Chocolate
            GridColors(19).Tint = Color.Crimson
            GridColors(20).Tint = Color.DeepPink
            GridColors(21).Tint = Color.Firebrick
            GridColors(22).Tint = Color.ForestGreen
            GridColors(23).Tint = Color.Green
            GridColors(24).Tint = Color.IndianRed
            GridColors(25).Tint = Color.Indigo
            GridColors(26).Tint = Color.LawnGreen
            GridColors(27).Tint = Color.LimeGreen
            GridColors(28).Tint = Color.Maroon
            GridColors(29).Tint = Color.MediumBlue
            GridColors(30).Tint = Color.MediumSeaGreen
            GridColors(31).Tint = Color.MediumVioletRed
            GridColors(32).Tint = Color.MidnightBlue
            GridColors(33).Tint = Color.Olive
            GridColors(34).Tint = Color.Purple
            GridColors(35).Tint = Color.Red
            GridColors(36).Tint = Color.SaddleBrown
            GridColors(37).Tint = Color.SeaGreen
            GridColors(38).Tint = Color.Sienna
            GridColors(39).Tint = Color.Tomato
            GridColors(40).Tint = Color.Yellow
            GridColors(41).Tint = Color.BlueViolet
            GridColors(42).Tint = Color.BurlyWood
            GridColors(43).Tint = Color.CadetBlue
            GridColors(44).Tint = Color.Coral
            GridColors(45).Tint = Color.CornflowerBlue
            GridColors(46).Tint = Color.DimGray
            GridColors(47).Tint = Color.DodgerBlue
            GridColors(48).Tint = Color.Fuchsia
            GridColors(49).Tint = Color.Gold
            GridColors(50).Tint = Color.Goldenrod
            GridColors(51).Tint = Color.Gray
            GridColors(52).Tint = Color.GreenYellow
            GridColors(53).Tint = Color.HotPink
            GridColors(54).Tint = Color.LightCoral
            GridColors(55).Tint = Color.LightGreen
            GridColors(56).Tint = Color.LightSalmon
            GridColors(57).Tint = Color.LightSeaGreen
            GridColors(58).Tint = Color.LightSlateGray
            GridColors(59).Tint = Color.Lime
            GridColors(60).Tint = Color.Magenta
            GridColors(61).Tint = Color.MediumAquamarine
            GridColors(62).Tint = Color.MediumOrchid
            GridColors(63).Tint = Color.MediumSpringGreen
            GridColors(64).Tint = Color.MediumSlateBlue
            GridColors(65).Tint = Color.MediumTurquoise
            GridColors(66).Tint = Color.OliveDrab
            GridColors(67).Tint = Color.Orange
            GridColors(68).Tint = Color.OrangeRed
            GridColors(69).Tint = Color.Orchid
            GridColors(70).Tint = Color.PaleVioletRed
            GridColors(71).Tint = Color.Peru
            GridColors(72).Tint = Color.RosyBrown
            GridColors(73).Tint = Color.RoyalBlue
            GridColors(74).Tint = Color.Salmon
            GridColors(75).Tint = Color.SandyBrown
            GridColors(76).Tint = Color.SlateGray
            GridColors(77).Tint = Color.SpringGreen
            GridColors(78).Tint = Color.SteelBlue
            GridColors(79).Tint = Color.Tan
            GridColors(80).Tint = Color.Teal
            GridColors(81).Tint = Color.Turquoise
            GridColors(82).Tint = Color.Violet
            GridColors(83).Tint = Color.YellowGreen
            GridColors(84).Tint = Color.Cyan
            GridColors(85).Tint = Color.Khaki
            GridColors(86).Tint = Color.LightPink
            GridColors(87).Tint = Color.LightSkyBlue
            GridColors(88).Tint = Color.MediumPurple
            GridColors(89).Tint = Color.NavajoWhite
            GridColors(90).Tint = Color.PaleGoldenrod
            GridColors(91).Tint = Color.PaleGreen
            GridColors(92).Tint = Color.PeachPuff
            GridColors(93).Tint = Color.Pink
            GridColors(94).Tint = Color.Plum
            GridColors(95).Tint = Color.SkyBlue
            GridColors(96).Tint = Color.SlateBlue
            GridColors(97).Tint = Color.Thistle
            GridColors(98).Tint = Color.Wheat
            GridColors(99).Tint = Color.Navy
        End Sub
    End Structure

    ''' <summary>
    ''' Element type of Teachers. Each instance is one teacher column, holding per-cell text and a
    ''' back-reference to a branch.
    ''' </summary>
    Public Structure RoomGrid
        Public Tint As Color
        Public Index As Byte
        Public Title As String
        Public Subject As String
        Public Teacher As String
        Public Location As String
        Public Remark As String
        Public Capacity As Short
        <VBFixedArray(49)> Public Names() As String
        <VBFixedArray(49)> Public Codes() As String
        <VBFixedArray(49)> Public Labels() As String
        <VBFixedArray(49)> Public Texts() As String
        ''' <summary>
        ''' Marks gates whether the teacher view writes a cell's text at all.
        ''' </summary>
        <VBFixedArray(49)> Public Marks() As Boolean
        <VBFixedArray(49)> Public Flags() As Boolean
        <VBFixedArray(49)> Public Selected() As Boolean
        ''' <summary>
        ''' Holds the index of the Branches entry that owns the lesson in each cell. RenderGrid
        ''' treats -1 as no branch and skips colouring.
        ''' </summary>
        <VBFixedArray(49)> Public Counts() As Short
        Public Footer As String

        ''' <summary>
        ''' All eight per-cell arrays get 50 entries, indices 0 to 49. A cell read before this runs
        ''' throws.
        ''' </summary>
        Public Sub Initialize()
            ReDim Names(49), Flags(49), Codes(49), Labels(49), Texts(49), Marks(49), Counts(49), Selected(49)
        End Sub
    End Structure

    ''' <summary>
    ''' Element type of Assignments. RenderGrid reads only Tint from it.
    ''' </summary>
    Public Structure CellStyle
        Public Tint As Color
        Public Index As Short
        Public Title As String
        Public Subject As String
        Public Hours As Short
        Public Room As String
        Public Row As Short
        Public Column As Short
        Public Span As Short
        Public Kind As Byte
        <VBFixedArray(49)> Public Sizes() As Short
        <VBFixedArray(49)> Public Marks() As Boolean
        <VBFixedArray(49)> Public Locks() As Boolean
        <VBFixedArray(49)> Public Hides() As Boolean
        Public Visible As Boolean

        ''' <summary>
        ''' Allocates the four per-cell arrays with 50 entries each.
        ''' </summary>
        Public Sub Initialize()
            ReDim Sizes(49), Marks(49), Locks(49), Hides(49)
        End Sub
    End Structure

    Public Structure LessonDay
        Public Tint As Color
        Public Index As Short
        ''' <summary>
        ''' The branch filter in RenderGrid compares this against the selected item of the filter
        ''' list.
        ''' </summary>
        Public Title As String
        Public Subject As String
        ''' <summary>
        ''' CheckQuota subtracts Plan.Version from this to choose the Starts entry that holds the
        ''' quota.
        ''' </summary>
        Public Kind As Byte
        Public Span As Short
        Public Remark As String
        Public Flags() As Boolean
        Public Rows() As Short
        Public Ids() As Integer
        ''' <summary>
        ''' Course subject names per cell. IsCourseAvailable and CheckQuota compare against these.
        ''' </summary>
        Public Names() As String
        ''' <summary>
        ''' Code text shown per cell in the codes views, and before the hyphen in combined branch
        ''' views.
        ''' </summary>
        Public Codes() As String
        Public Labels() As String
        ''' <summary>
        ''' Text shown per cell in the texts views, and after the hyphen in combined branch views.
        ''' </summary>
        Public Texts() As String
        ''' <summary>
        ''' Index into Teachers per cell, with -1 meaning none. In the filtered views it also
        ''' decides whether a cell is coloured.
        ''' </summary>
        Public Hours() As Short
        ''' <summary>
        ''' Index into Courses per cell, used for colour in the codes views. The -1 value is skipped
        ''' in the unfiltered view.
        ''' </summary>
        Public Counts() As Short
        ''' <summary>
        ''' Index into Assignments per cell, used for colour in combined views. The -1 value is
        ''' skipped.
        ''' </summary>
        Public Weights() As Short
        ''' <summary>
        ''' Marks decides which cells the unfiltered and combined views colour or write.
        ''' </summary>
        Public Marks() As Boolean
        ''' <summary>
        ''' Locks is read only by mode 2's neither-checkbox view, where both outcomes produce the
        ''' same text.
        ''' </summary>
        Public Locks() As Boolean
        ''' <summary>
        ''' Hides has 10 entries, while every other per-cell array here has 50.
        ''' </summary>
        <VBFixedArray(9)> Public Hides() As Boolean
        Public Offsets() As Short
        Public Visible() As Boolean
        Public Active() As Boolean
        Public Keys() As Short
        Public Aliases() As String
        Public Tags() As String
        Public Bytes() As Byte
        Public Steps() As Short
        Public Limits() As Short
        Public Enabled() As Boolean
        Public BlockStarts() As Boolean

        ''' <summary>
        ''' Allocates every per-cell array with 50 cells, the range RenderGrid, CheckQuota and
        ''' IsCourseAvailable index. LoadRecords sizes all but Hides and Tags again to the cell count.
        ''' </summary>
        Public Sub Initialize()
            ReDim Hides(9), Flags(49), Rows(49), Ids(49), Names(49), Codes(49), Labels(49), Texts(49), Hours(49), Counts(49), Weights(49), Marks(49), Locks(49), Offsets(49), Visible(49), Active(49), Keys(49), Aliases(49), Tags(49), Bytes(49), Steps(49), Limits(49), Enabled(49), BlockStarts(49)
        End Sub
    End Structure

    ''' <summary>
    ''' Element type of Courses. Each entry carries a colour, a subject name and a quota table.
    ''' </summary>
    Public Structure DayGroup
        Public Tint As Color
        Public Index As Short
        Public Title As String
        Public Subject As String
        Public Teacher As String
        ''' <summary>
        ''' Four quota values, indices 0 to 3. CheckQuota picks one by a branch's Kind minus
        ''' Plan.Version.
        ''' </summary>
        Public Starts() As Short
        Public Ends() As Short
        Public Days() As WeekdayFlags
        <VBFixedArray(16)> Public Lessons() As LessonDay

        Public Sub Initialize()
            ' Starts, Ends and Days each get four entries, indices 0 to 3.
            ReDim Starts(3), Ends(3), Days(3)
            ' Each WeekdayFlags value needs its own Initialize, because ReDim leaves its Flags
            ' array Nothing.
            Days(0).Initialize()
            Days(1).Initialize()
            Days(2).Initialize()
            Days(3).Initialize()
            ' Lessons gets 17 entries, indices 0 to 16. Each LessonDay inside still has Nothing
            ' arrays until its own Initialize runs.
            ReDim Lessons(16)
        End Sub
    End Structure

    ''' <summary>
    ''' Element type of the 1121-entry ClassRows table.
    ''' </summary>
    Public Structure ClassRow
        Public Span As Short
        Public Row As Short
        Public Column As Short
        Public Width As Short
        Public Height As Short
        Public Depth As Short
        <VBFixedArray(40)> Public Monday() As Boolean
        <VBFixedArray(40)> Public Tuesday() As Boolean
        <VBFixedArray(40)> Public Wednesday() As Boolean
        <VBFixedArray(40)> Public Thursday() As Boolean
        <VBFixedArray(40)> Public Friday() As Boolean
        <VBFixedArray(40)> Public Saturday() As Boolean
        <VBFixedArray(40)> Public Sunday() As Boolean
        <VBFixedArray(40)> Public Extra() As Boolean
        <VBFixedArray(40)> Public Reserved() As Boolean
        Public Count As Short
        Public IsLocked As Boolean
        Public IsHidden As Boolean
        Public IsFull As Boolean
        Public IsOpen As Boolean
        Public IsVisible As Boolean
        Public Label As String

        ''' <summary>
        ''' Gives the seven day arrays and Extra and Reserved 50 entries each, indices 0 to 49, the
        ''' same range as the cell indices.
        ''' </summary>
        Public Sub Initialize()
            ReDim Monday(49), Tuesday(49), Wednesday(49), Thursday(49), Friday(49), Saturday(49), Sunday(49)
            Dim index As Byte
            For index = 0 To 49
                Sunday(index) = False
            Next
            ReDim Extra(49), Reserved(49)
        End Sub
    End Structure

    ''' <summary>
    ''' Element of Plan's four colour tables. Tint holds the colour and Selected starts False.
    ''' </summary>
    Public Structure ColorEntry
        Public Tint As Color
        Public Selected As Boolean
    End Structure

    Public Structure CourseInfo
        Public Code As String
        Public Name As String
        Public Teacher As String
        Public Credits As Short
    End Structure

    ''' <summary>
    ''' Element of RecordBatch.Entries.
    ''' </summary>
    Public Structure SlotFlag
        Public Index As Integer
        Public IsBusy As Boolean
        Public IsFixed As Boolean
    End Structure

    ''' <summary>
    ''' Type of the global LastLog.
    ''' </summary>
    Public Structure LogEntry
        Public Message As String
        Public Time As Date
        Public Author As String
    End Structure

    Public Structure Metrics
        Public Min As Short
        Public Max As Short
        Public [Step] As Short
        Public Gap As Short
        Public Limit As Short
        Public Margin As Short
        Public Total As Short
    End Structure

    ''' <summary>
    ''' Type of the global ContactCache.
    ''' </summary>
    Public Structure TextRecord
        Public Code As String
        Public Name As String
        Public Teacher As String
        Public Room As String
        Public Term As String
        Public Note As String
    End Structure

    Public Structure StampedText
        Public Stamp As Date
        Public Text As String
    End Structure

    ''' <summary>
    ''' Element of DayRecord.Days. It has no arrays, so it needs no Initialize.
    ''' </summary>
    Public Structure LessonRecord
        Public StartRow As Short
        Public StartColumn As Short
        Public Kind As Byte
        Public IsLocked As Boolean
        Public IsHidden As Boolean
        Public Span As Short
        Public Title As String
        Public Level As Short
        Public Remark As String
        Public Id As Integer
        Public IsSelected As Boolean
    End Structure

    ''' <summary>
    ''' Element of WeekRecord.Weeks and PairRecord.Pairs.
    ''' </summary>
    Public Structure LessonSlot
        Public StartRow As Short
        Public StartColumn As Short
        Public Kind As Byte
        Public IsLocked As Boolean
        Public IsHidden As Boolean
        Public Span As Short
        Public Title As String
        Public Level As Short
        Public Remark As String
        Public Id As Integer
    End Structure

    ''' <summary>
    ''' Element of Plan.Grades.
    ''' </summary>
    Public Structure NamePair
        Public Code As String
        Public Name As String
    End Structure

    ''' <summary>
    ''' Type of the global Week and of Plan.Room. Its arrays are not allocated by any method shown
    ''' here, so they must be set before FindGroupIndex runs.
    ''' </summary>
    Public Structure RoomDefinition
        ''' <summary>
        ''' Number of consecutive groups FindGroupIndex walks.
        ''' </summary>
        Public Kind As Byte
        Public Names() As String
        ''' <summary>
        ''' Width of each group in cells. The widths are summed in order to form half-open ranges.
        ''' </summary>
        Public Codes() As Byte
        ''' <summary>
        ''' Number of cells modes 2 and 4 of RenderGrid walk. Being a Byte, it can be at most 255.
        ''' </summary>
        Public Count As Byte
    End Structure

End Module
