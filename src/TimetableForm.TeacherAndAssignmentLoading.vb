' Loads teacher and assignment records from the schedule's random-access file into the
' ScheduleData arrays and the form's lists, works out each teacher's lesson and double-block load,
' and can move lessons between branches. Each loader opens file number 1 with 5000-byte records
' and reads record 1 as a header holding a count. It then scans records from 1 until EOF and keeps
' only rows whose column 41 holds the kind word and whose column 42 reads exactly "True".
' LoadAssignments looks up Teachers and Courses by index, so teachers must be loaded first.
' RefreshSummary reads only the in-memory Teachers and list rows, so it needs a prior
' LoadTeachers. SwapTeacherSlots works on the Branches arrays through CheckTeacherConflict,
' IsSlotAvailable, ResetSlot and AppState.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

#Region "Öğretmen durumları yükle (ortalama ders sayısı, ikili öbek yükü)"

    ''' <summary>
    ''' Full teacher reload, which runs only while a schedule is loaded. It rebuilds the list, the
    ''' combos and the whole Teachers entry, including flags and per-slot data. For each teacher it
    ''' adds a lessons column and a double-blocks column, then shows both averages in ItemList.
    ''' </summary>
    Public Sub LoadTeachers()

        Dim lessons, groups As Short
        ' The sums are Shorts, so totals above 32767 throw OverflowException before the averages
        ' are reached.
        Dim lessonSum As Short = 0 ' ortalama ders sayısı hesaplamasında kullanılıyor.
        Dim groupSum As Short = 0
        Dim rowNo, count, slot As Integer
        Dim groupLessons As Short

        If ScheduleData.IsLoaded = True Then

            ResultsListView.Items.Clear() ' Tüm öğretmenler
            FilterCombo.Items.Clear()
            TeacherComboBox.Items.Clear()
            ClassComboBox.Items.Clear()
            ItemList.Items.Clear()

            ' Öğretmen isimleri listeye atılır.
            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
            Try

            ' Record 1 is the header, and its column 0 is the teacher count. The loop below starts
            ' at record 1 too, so the header row is also tested against the teacher filter.
            FileGet(1, ScheduleData.CodeList, 1)
            ' CByte limits the count to 0–255 and throws on text that is not numeric.
            ScheduleData.Plan.TeacherCount = CByte(ScheduleData.CodeList.Names(0))

            ' ReDim without Preserve drops every earlier teacher entry. With a zero count the
            ' array keeps its old size.
            If ScheduleData.Plan.TeacherCount <> 0 Then ReDim ScheduleData.Teachers(ScheduleData.Plan.TeacherCount - 1)
            If ScheduleData.Plan.TeacherCount <> 0 Then ReDim ScheduleData.Teachers(ScheduleData.Plan.TeacherCount - 1)

            ' This entry sits at index 0, so filter index i maps to teacher i - 1.
            FilterCombo.Items.Add("Tüm Öğretmenler")

            rowNo = 1
            count = 0

            Do
                ' EOF is tested before each FileGet, so the loop stops after the last record
                ' instead of reading past it.
                If EOF(1) = True Then
                    FileClose(1)
                    Exit Do
                End If
                ' Each FileGet overwrites the shared CodeList record. Everything needed from a row
                ' must be copied before the next read.
                FileGet(1, ScheduleData.CodeList, rowNo)

                ' 41. sütun öğretmen/sınıf kayıtlarını ayırıyor.
                If ScheduleData.CodeList.Names(41) = "Öğretmen" And ScheduleData.CodeList.Names(42) = "True" Then

                    ' count is 1-based for the row label. count - 1 keeps the list row, the
                    ' Teachers entry and the tint in step. More matching records than the header
                    ' count overruns Teachers and GridColors.
                    count = count + 1
                    ' The row number is SubItems(0), and record columns 0–3 become SubItems 1–4.
                    ' The lessons and double-block figures added later land at SubItems 5 and 6,
                    ' and RefreshSummary rewrites index 5.
                    ResultsListView.Items.Add(CStr(count))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(0))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(1))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(2))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(3))

                    ScheduleData.Teachers(count - 1).Subject = ScheduleData.CodeList.Names(0)
                    ScheduleData.Teachers(count - 1).Teacher = ScheduleData.CodeList.Names(1)
                    ScheduleData.Teachers(count - 1).Location = ScheduleData.CodeList.Names(2)
                    ScheduleData.Teachers(count - 1).Remark = ScheduleData.CodeList.Names(2)
                    ScheduleData.Teachers(count - 1).Capacity = CShort(ScheduleData.CodeList.Names(3))

                    ' The tint is taken from GridColors at the same position as the teacher.
                    ScheduleData.Teachers(count - 1).Tint = ScheduleData.Plan.GridColors(count - 1).Tint

                    ' Column 0 fills all three combos in teacher order, so combo positions follow
                    ' Teachers positions (shifted by one in FilterCombo).
                    ClassComboBox.Items.Add(ScheduleData.CodeList.Names(0))
                    TeacherComboBox.Items.Add(ScheduleData.CodeList.Names(0))
                    FilterCombo.Items.Add(ScheduleData.CodeList.Names(0))

                    ScheduleData.Teachers(count - 1).Initialize()

                    ' Index is the zero-based teacher position. It is what CountLessons receives
                    ' here and in RefreshSummary.
                    ScheduleData.Teachers(count - 1).Index = CByte(count - 1)

                    ' Toplam atanan saat sayısı
                    lessons = CountLessons(ScheduleData.Teachers(count - 1).Index, groupLessons)
                    ' The running total feeds the lesson average at the end of the method.
                    lessonSum = lessonSum + lessons
                    ResultsListView.Items(count - 1).SubItems.Add(CStr(lessons))

                    ' Grup ve diğer ikili öbeklere paralel ders yükü
                    groups = CShort(CountDoubleBlocksOfTeacher(count - 1))
                    ' The per-teacher result goes through CShort, so a value above 32767 throws.
                    groupSum = groupSum + groups
                    ResultsListView.Items(count - 1).SubItems.Add(CStr(groups))

                    Dim flag As Short
                    For flag = 0 To 49
                        ' Columns 50–99 hold 50 flags. Only the exact text "True" sets a flag;
                        ' "true", "1" or an empty cell give False.
                        If ScheduleData.CodeList.Names(50 + flag) = "True" Then
                            ScheduleData.Teachers(count - 1).Flags(flag) = True
                        Else
                            ScheduleData.Teachers(count - 1).Flags(flag) = False
                        End If
                    Next
                    ScheduleData.Teachers(count - 1).Title = "AAA"

                    ' Every week slot first gets an empty name and a count of -1. The next loop
                    ' then overwrites both from the record.
                    For slot = 0 To ScheduleData.Week.Count - 1
                        ScheduleData.Teachers(count - 1).Names(slot) = ""
                        ScheduleData.Teachers(count - 1).Counts(slot) = -1
                    Next
                    ' Columns are read in blocks of 50 per slot field: 100 names, 150 codes, 200
                    ' labels, 250 texts, 300 marks, 350 selections and 400 counts. Count must
                    ' stay at 50 or less, or one block runs into the next. For example, slot 50 of
                    ' Names reads column 150, which is the codes column for slot 0.
                    For slot = 0 To ScheduleData.Week.Count - 1
                        ' Marks, like Selected below, is True only for the exact text "True".
                        If ScheduleData.CodeList.Names(300 + slot) = "True" Then
                            ScheduleData.Teachers(count - 1).Marks(slot) = True
                        Else
                            ScheduleData.Teachers(count - 1).Marks(slot) = False
                        End If

                        ScheduleData.Teachers(count - 1).Names(slot) = ScheduleData.CodeList.Names(100 + slot)
                        ScheduleData.Teachers(count - 1).Codes(slot) = ScheduleData.CodeList.Names(150 + slot)
                        ScheduleData.Teachers(count - 1).Labels(slot) = ScheduleData.CodeList.Names(200 + slot)
                        ScheduleData.Teachers(count - 1).Texts(slot) = ScheduleData.CodeList.Names(250 + slot)
                        If ScheduleData.CodeList.Names(350 + slot) = "True" Then
                            ScheduleData.Teachers(count - 1).Selected(slot) = True
                        Else
                            ScheduleData.Teachers(count - 1).Selected(slot) = False
                        End If
                        ' Val reads the leading number and ignores the rest, so "3 saat" gives 3
                        ' and an empty cell gives 0. CShort still throws above 32767.
                        ScheduleData.Teachers(count - 1).Counts(slot) = CShort(Val(ScheduleData.CodeList.Names(400 + slot)))
                    Next slot
                End If

                ' rowNo advances on every record, matching or not. It is the file record number,
                ' while count counts teachers only.
                rowNo = rowNo + 1
            Loop

            ' Both averages divide by the header count, not by the teachers actually matched. For
            ' example, 40 lessons over 3 matched teachers with a header count of 4 shows 10
            ' instead of 13.33. The / operator gives a Double, so a zero count shows NaN or
            ' Infinity instead of throwing.
            ItemList.Items.Add("Ortalama Ders Sayısı: " & CStr(Math.Round(lessonSum / ScheduleData.Plan.TeacherCount, 2)))
            ItemList.Items.Add("Ortalama İkili Öbek Sayısı: " & CStr(Math.Round(groupSum / ScheduleData.Plan.TeacherCount, 2)))

            Finally
                ' File number 1 is closed even when a conversion throws partway through the scan,
                ' so the next loader can open it again.
                FileClose(1)
            End Try
            ' The filter shows every teacher again, as after opening a file. Its handler stays out of it: it
            ' draws the teacher columns, in the branch view too.
            RemoveHandler FilterCombo.SelectedIndexChanged, AddressOf RebuildScheduleGrid
            FilterCombo.SelectedIndex = 0
            AddHandler FilterCombo.SelectedIndexChanged, AddressOf RebuildScheduleGrid
        End If

        ' This line runs even when no schedule is loaded, and then shows whatever TeacherCount
        ' already holds.
        CountLabel.Text = "Kayıtlı " & CStr(ScheduleData.Plan.TeacherCount) & "  öğretmen bulunmaktadır."

    End Sub

    ' Ortalama günlük yük dosyayı açmadan hesaplanır.
    Private Sub RefreshSummary()

        Dim lessons, groups As Short
        Dim lessonSum As Short = 0
        Dim groupSum As Short = 0
        Dim teacher As Integer
        Dim groupLessons As Short

        If ScheduleData.IsLoaded = True Then
            ' Only the averages list is cleared. The teacher rows stay and are updated in place.
            ItemList.Items.Clear()

            ' Relies on Teachers and ResultsListView already holding TeacherCount entries from
            ' LoadTeachers. The file is not read.
            For teacher = 1 To ScheduleData.Plan.TeacherCount
                ' Only the lessons column (SubItems 5) is rewritten. The double-block column keeps
                ' its loaded value, while groupSum is still recomputed for the average.
                lessons = CountLessons(ScheduleData.Teachers(teacher - 1).Index, groupLessons)
                lessonSum = lessonSum + lessons
                ResultsListView.Items(teacher - 1).SubItems(5).Text = CStr(lessons)

                groups = CShort(CountDoubleBlocksOfTeacher(teacher - 1))
                groupSum = groupSum + groups
            Next

            ' The averages use the same header-count division as LoadTeachers, with the same NaN
            ' or Infinity result for a zero count.
            ItemList.Items.Add("Ortalama Ders Sayısı: " & CStr(Math.Round(lessonSum / ScheduleData.Plan.TeacherCount, 2)))
            ItemList.Items.Add("Ortalama İkili Öbek Sayısı: " & CStr(Math.Round(groupSum / ScheduleData.Plan.TeacherCount, 2)))

        End If

    End Sub

    ''' <summary>
    ''' Lighter reload that applies the same header and record filter as LoadTeachers. It fills only
    ''' the name fields, Capacity and Index, leaves the two load columns empty, and reads no flags
    ''' or slot data. Here column 1 goes to Location and column 2 to Remark. LoadTeachers puts
    ''' column 1 in Teacher and column 2 in both Location and Remark.
    ''' </summary>
    Public Sub LoadTeacherList()

        If ScheduleData.IsLoaded = True Then
            ResultsListView.Items.Clear()
            FilterCombo.Items.Clear()
            TeacherComboBox.Items.Clear()
            ClassComboBox.Items.Clear()
            FullNameBox.Text = ""
            ClassNameBox.Text = ""
            AreaCombo.Text = ""

            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)

            Dim rowNo, count, slot As Integer
            Try

            FileGet(1, ScheduleData.CodeList, 1)
            ScheduleData.Plan.TeacherCount = CByte(ScheduleData.CodeList.Names(0))

            If ScheduleData.Plan.TeacherCount <> 0 Then ReDim ScheduleData.Teachers(ScheduleData.Plan.TeacherCount - 1)
            If ScheduleData.Plan.TeacherCount <> 0 Then ReDim ScheduleData.Teachers(ScheduleData.Plan.TeacherCount - 1)

            ' FilterCombo gets only this single entry, and no teacher names are added to it or to
            ' TeacherComboBox below. Only ClassComboBox is refilled.
            FilterCombo.Items.Add("Tümü")

            rowNo = 1
            count = 0

            Do
                ' On EOF the loop just exits, and closing is left to the Finally block.
                If EOF(1) = True Then Exit Do
                FileGet(1, ScheduleData.CodeList, rowNo)

                If ScheduleData.CodeList.Names(41) = "Öğretmen" And ScheduleData.CodeList.Names(42) = "True" Then

                    count = count + 1
                    ResultsListView.Items.Add(CStr(count))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(0))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(1))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(2))
                    ResultsListView.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(3))

                    ScheduleData.Teachers(count - 1).Subject = ScheduleData.CodeList.Names(0)
                    ScheduleData.Teachers(count - 1).Location = ScheduleData.CodeList.Names(1)
                    ScheduleData.Teachers(count - 1).Remark = ScheduleData.CodeList.Names(2)
                    ScheduleData.Teachers(count - 1).Capacity = CShort(ScheduleData.CodeList.Names(3))

                    ClassComboBox.Items.Add(ScheduleData.CodeList.Names(0))

                    ScheduleData.Teachers(count - 1).Initialize()

                    ScheduleData.Teachers(count - 1).Index = CByte(count - 1)

                    ' The two empty sub items keep the row layout the same as in LoadTeachers, so
                    ' SubItems(5) exists when RefreshSummary writes to it.
                    ResultsListView.Items(count - 1).SubItems.Add("")
                    ResultsListView.Items(count - 1).SubItems.Add("")

                    ScheduleData.Teachers(count - 1).Title = "AAA"

                    ' Slot names and counts are reset to "" and -1, but Marks, Codes, Labels,
                    ' Texts and Selected are not read here.
                    For slot = 0 To ScheduleData.Week.Count - 1
                        ScheduleData.Teachers(count - 1).Names(slot) = ""
                        ScheduleData.Teachers(count - 1).Counts(slot) = -1
                    Next slot

                End If

                rowNo = rowNo + 1
            Loop
            Finally
                FileClose(1)
            End Try
        End If

        CountLabel.Text = "Kayıtlı " & CStr(ScheduleData.Plan.TeacherCount) & "  öğretmen bulunmaktadır."

    End Sub

    ''' <summary>
    ''' Loads every record marked "Atanan" into Assignments and AssignmentList. Record columns 1 and
    ''' 2 are used as indexes into Teachers and Courses, so both arrays must already hold those
    ''' positions. The last step adds each row's lesson and double-block figures.
    ''' </summary>
    Public Sub LoadAssignments()
        Dim dayIndex, slot As Integer
        Dim groupLessons As Short

        If ScheduleData.IsLoaded = True Then
            AssignmentList.Items.Clear()

            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)

            ' rowNo is a Short, so the scan can address at most 32767 records before overflowing.
            Dim rowNo, count As Short
            Dim total As Integer
            Try

            FileGet(1, ScheduleData.CodeList, 1)
            ' The assignment count comes from column 3 of the header, not column 0. CByte caps it
            ' at 255.
            ScheduleData.Plan.AssignmentCount = CByte(ScheduleData.CodeList.Names(3))

            ' With a zero count the array is not resized, and the final loop from 0 to -1 does
            ' nothing.
            If ScheduleData.Plan.AssignmentCount <> 0 Then ReDim ScheduleData.Assignments(ScheduleData.Plan.AssignmentCount - 1)

            rowNo = 1
            count = 0

            Dim teacherName As String

            Do
                If EOF(1) = True Then Exit Do
                FileGet(1, ScheduleData.CodeList, rowNo)

                If ScheduleData.CodeList.Names(41) = "Atanan" And ScheduleData.CodeList.Names(42) = "True" Then

                    count = count + 1

                    ScheduleData.Assignments(count - 1).Initialize()
                    teacherName = ScheduleData.Teachers(CInt(ScheduleData.CodeList.Names(1))).Subject

                    AssignmentList.Items.Add(CStr(count))
                    ' The Tag holds the column 0 text, which is also stored as Title and shown as
                    ' the last sub item.
                    AssignmentList.Items(count - 1).Tag = ScheduleData.CodeList.Names(0)

                    AssignmentList.Items(count - 1).SubItems.Add(ScheduleData.Teachers(CInt(Val(ScheduleData.CodeList.Names(1)))).Subject)
                    dayIndex = CInt(Val(ScheduleData.CodeList.Names(2)))
                    ' Column 2 is an index into Courses. The course's Subject is shown here and
                    ' stored as Room below.
                    AssignmentList.Items(count - 1).SubItems.Add(ScheduleData.Courses(CInt(ScheduleData.CodeList.Names(2))).Subject)
                    AssignmentList.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(3))
                    AssignmentList.Items(count - 1).SubItems.Add(ScheduleData.CodeList.Names(0))

                    ScheduleData.Assignments(count - 1).Kind = 0
                    ScheduleData.Assignments(count - 1).Index = CShort(count - 1)
                    ScheduleData.Assignments(count - 1).Title = ScheduleData.CodeList.Names(0)

                    ' Subject copies the teacher's Title, which both teacher loaders set to "AAA".
                    ScheduleData.Assignments(count - 1).Subject = ScheduleData.Teachers(CInt(ScheduleData.CodeList.Names(1))).Title
                    ' Hours takes the teacher index from column 1, not an hour figure.
                    ' SwapTeacherSlots and the per-assignment counts below use it as an index into
                    ' Teachers.
                    ScheduleData.Assignments(count - 1).Hours = CShort(ScheduleData.CodeList.Names(1))

                    ScheduleData.Assignments(count - 1).Room = ScheduleData.Courses(CInt(ScheduleData.CodeList.Names(2))).Subject
                    ' Row keeps the course index from column 2, and Column keeps column 3 as a
                    ' number.
                    ScheduleData.Assignments(count - 1).Row = CShort(ScheduleData.CodeList.Names(2))

                    ScheduleData.Assignments(count - 1).Column = CShort(ScheduleData.CodeList.Names(3))
                    ' The colour comes from PaletteColors at the assignment's position, so that
                    ' palette needs at least AssignmentCount entries.
                    ScheduleData.Assignments(count - 1).Tint = ScheduleData.Plan.PaletteColors(count - 1).Tint

                    ' Sizes is -1 where column 300+slot reads exactly "True" and 0 otherwise.
                    For slot = 0 To ScheduleData.Week.Count - 1
                        If ScheduleData.CodeList.Names(300 + slot) = "True" Then
                            ScheduleData.Assignments(count - 1).Sizes(slot) = -1
                        Else
                            ScheduleData.Assignments(count - 1).Sizes(slot) = 0
                        End If
                    Next slot

                    ' Marks and Locks are set together from column 100+slot. A value other than
                    ' exactly "True" or "False" leaves both as Initialize left them.
                    For slot = 0 To ScheduleData.Week.Count - 1
                        If ScheduleData.CodeList.Names(100 + slot) = "True" Then
                            ScheduleData.Assignments(count - 1).Marks(slot) = True
                            ScheduleData.Assignments(count - 1).Locks(slot) = True
                        End If
                        If ScheduleData.CodeList.Names(100 + slot) = "False" Then
                            ScheduleData.Assignments(count - 1).Marks(slot) = False
                            ScheduleData.Assignments(count - 1).Locks(slot) = False
                        End If
                    Next slot

                    ' This overwrites the Kind of 0 set earlier with column 201. Span is given the
                    ' same value.
                    ScheduleData.Assignments(count - 1).Kind = CByte(ScheduleData.CodeList.Names(201))
                    ScheduleData.Assignments(count - 1).Span = ScheduleData.Assignments(count - 1).Kind

                    ' Columns 5 through 36 map to Hides(0) through Hides(31), that is Hides(i)
                    ' comes from column 5 + i. CBool accepts True/False text and numbers, and
                    ' throws on empty or other text.
                    If CBool(ScheduleData.CodeList.Names(5)) Then
                        ScheduleData.Assignments(count - 1).Hides(0) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(0) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(6)) Then
                        ScheduleData.Assignments(count - 1).Hides(1) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(1) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(7)) Then
                        ScheduleData.Assignments(count - 1).Hides(2) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(2) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(8)) Then
                        ScheduleData.Assignments(count - 1).Hides(3) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(3) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(9)) Then
                        ScheduleData.Assignments(count - 1).Hides(4) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(4) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(10)) Then
                        ScheduleData.Assignments(count - 1).Hides(5) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(5) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(11)) Then
                        ScheduleData.Assignments(count - 1).Hides(6) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(6) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(12)) Then
                        ScheduleData.Assignments(count - 1).Hides(7) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(7) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(13)) Then
                        ScheduleData.Assignments(count - 1).Hides(8) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(8) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(14)) Then
                        ScheduleData.Assignments(count - 1).Hides(9) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(9) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(15)) Then
                        ScheduleData.Assignments(count - 1).Hides(10) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(10) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(16)) Then
                        ScheduleData.Assignments(count - 1).Hides(11) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(11) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(17)) Then
                        ScheduleData.Assignments(count - 1).Hides(12) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(12) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(18)) Then
                        ScheduleData.Assignments(count - 1).Hides(13) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(13) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(19)) Then
                        ScheduleData.Assignments(count - 1).Hides(14) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(14) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(20)) Then
                        ScheduleData.Assignments(count - 1).Hides(15) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(15) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(21)) Then
                        ScheduleData.Assignments(count - 1).Hides(16) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(16) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(22)) Then
                        ScheduleData.Assignments(count - 1).Hides(17) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(17) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(23)) Then
                        ScheduleData.Assignments(count - 1).Hides(18) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(18) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(24)) Then
                        ScheduleData.Assignments(count - 1).Hides(19) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(19) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(25)) Then
                        ScheduleData.Assignments(count - 1).Hides(20) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(20) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(26)) Then
                        ScheduleData.Assignments(count - 1).Hides(21) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(21) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(27)) Then
                        ScheduleData.Assignments(count - 1).Hides(22) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(22) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(28)) Then
                        ScheduleData.Assignments(count - 1).Hides(23) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(23) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(29)) Then
                        ScheduleData.Assignments(count - 1).Hides(24) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(24) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(30)) Then
                        ScheduleData.Assignments(count - 1).Hides(25) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(25) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(31)) Then
                        ScheduleData.Assignments(count - 1).Hides(26) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(26) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(32)) Then
                        ScheduleData.Assignments(count - 1).Hides(27) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(27) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(33)) Then
                        ScheduleData.Assignments(count - 1).Hides(28) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(28) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(34)) Then
                        ScheduleData.Assignments(count - 1).Hides(29) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(29) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(35)) Then
                        ScheduleData.Assignments(count - 1).Hides(30) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(30) = False
                    End If
                    If CBool(ScheduleData.CodeList.Names(36)) Then
                        ScheduleData.Assignments(count - 1).Hides(31) = True
                    Else
                        ScheduleData.Assignments(count - 1).Hides(31) = False
                    End If

                    ' Every loaded assignment starts hidden.
                    ScheduleData.Assignments(count - 1).Visible = False

                End If

                rowNo = rowNo + 1
            Loop
            Finally
                FileClose(1)
            End Try

            ' The label shows the header count, not the number of rows actually matched.
            AssignmentTotalLabel.Text = "Toplam " & CStr(ScheduleData.Plan.AssignmentCount) & " atama bulunmaktadır."

            ' The total sets both the count label and the progress bar's Maximum.
            total = CountTotalLessons("atananlarım")
            AssignedCountLabel.Text = CStr(total)

            AssignmentProgress.Maximum = total

            ' Atamaların ders yükü ve ikili öbek yükü hesaplanır.
            For slot = 0 To ScheduleData.Plan.AssignmentCount - 1
                ' This loop runs up to the header count, so AssignmentList must have that many
                ' rows. Assignments sharing a teacher show the same two figures.
                AssignmentList.Items(slot).SubItems.Add(CStr(CountLessons(ScheduleData.Assignments(slot).Hours, groupLessons)))
                AssignmentList.Items(slot).SubItems.Add(CStr(CountDoubleBlocksOfTeacher(ScheduleData.Assignments(slot).Hours)))
            Next
        End If
    End Sub
#End Region

#Region "Yer değiştir"

    ''' <summary>
    ''' Moves lessons for assignment a within branch b. For each week slot z that
    ''' CheckTeacherConflict accepts, it takes E40 from branch b's weight at z. It then looks in
    ''' every active branch t keyed 1 at z for a slot d keyed 1 that holds E40 and that
    ''' IsSlotAvailable accepts. For each match it shows a message, resets slot d of t and applies
    ''' three AppState calls, passing c through. It returns True if at least one move was made.
    ''' </summary>
    Public Function SwapTeacherSlots(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer) As Boolean
        Dim E3 As Integer
        Dim E4 As Integer
        E3 = CInt(ScheduleData.Teachers(ScheduleData.Assignments(a).Hours).Index)
        E4 = CInt(ScheduleData.Branches(b).Index) ' değiştirilecek dersin bulunduğu şube

        ' The result stays False unless some candidate passes both availability checks.
        SwapTeacherSlots = False

        Dim d, z, t As Integer
        Dim E40 As Short

        For z = 0 To ScheduleData.Week.Count - 1

            ' Öğretmenin bu saatinin derse uygun olup olmadığı kontrol ediliyor.
            If CheckTeacherConflict(z, z, a, "yer_değiştir_case1", "Öğretmenin bu saati uygun değil.") Then
                ' Only branches whose slot z is active and has key 1 are searched for a partner.
                For t = 0 To ScheduleData.Plan.BranchCount - 1
                    If ScheduleData.Branches(t).Active(z) Then
                        If ScheduleData.Branches(t).Keys(z) = 1 Then

                            ' E40: yeri değişecek dersin öğretmeni
                            E40 = ScheduleData.Branches(b).Weights(z)

                            For d = 0 To ScheduleData.Week.Count - 1
                                ' E40 is fixed for the current z, so the d loop looks for every
                                ' slot in branch t holding that same value with key 1.
                                If ScheduleData.Branches(t).Weights(d) = E40 Then
                                    If ScheduleData.Branches(t).Keys(d) = 1 Then

                                        If IsSlotAvailable(d, d, t, "yer_değiştir_case1", E40, "Şubenin bu saati uygun değil.") Then

                                            Dim d99 As String
                                            ' The message names branch t and gives the source slot
                                            ' d and the target slot z as plain numbers.
                                            d99 = "Yer Değiştir   " & ScheduleData.Branches(t).Title & "  şubesinin " & CStr(d) & " te bulunan dersi " & CStr(z) & "  alınacak"

                                            ' MsgBox is modal, so every move found stops and waits
                                            ' for the user.
                                            MsgBox(d99)

                                            ' Slot d of branch t is reset before any placement, so
                                            ' the AppState calls below write into a cleared slot.
                                            ResetSlot(d, t, E40, "yer_değiştir_case1", True)

                                            ' The three calls run in this order, and each passes
                                            ' the alias of its own branch at its own slot.
                                            AppState(z, t, E40, 1, True, ScheduleData.Branches(t).Aliases(z), "yer_değiştir_case1", c)

                                            AppState(d, b, E40, 1, True, ScheduleData.Branches(b).Aliases(d), "yer_değiştir_case1", c)

                                            AppState(z, b, a, 1, True, ScheduleData.Branches(b).Aliases(z), "yer_değiştir_case1", c)

                                            ' Nothing exits after a move, so one call can perform
                                            ' several moves across different z, t and d.
                                            SwapTeacherSlots = True
                                        End If
                                    End If
                                End If
                            Next d
                        End If
                    End If
                Next t
            End If
        Next z

    End Function
#End Region

End Class
