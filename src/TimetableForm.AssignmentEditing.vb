Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one assignment record to the data file. It first checks, in order, that a file is open,
    ''' that no distribution is running, and that the three selections are made. Then it takes the
    ''' first free "Atanan" record in the file, fills it from the form, and rewrites record 1 with
    ''' the assignment count raised by one.
    ''' </summary>
    Private Sub AssignCourseClick(sender As Object, e As EventArgs) Handles agc.Click

        If ScheduleData.IsLoaded Then
            ' The two status texts mean a distribution is being prepared or running. And evaluates
            ' both comparisons, so only a status different from both lets the edit go ahead.
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                If ClassComboBox.SelectedIndex = -1 Then
                    MsgBox("Öğretmen seçiniz")
                Else

                    If CourseComboBox.SelectedIndex = -1 Then
                        MsgBox("Ders seçiniz!")
                    Else


                        ' This tests the selected index, not the item text. Both index 0 (the
                        ' first item) and −1 (nothing selected) are rejected: for index 0,
                        ' Val("0") = 0, which is below 1.
                        If Val(CStr(ComboBox2.SelectedIndex)) < 1 Then
                            MsgBox("0 ders sayısı seçilemez!")
                        Else

                            ' An existing distribution must be discarded before the assignments
                            ' change. Cancel leaves the file and the distribution as they are. OK
                            ' clears HasSavedDistribution and calls CancelDeployment before the
                            ' file is opened.
                            If ScheduleData.IsDistributed Then
                                Dim sonuc_msgbxkyt As MsgBoxResult = MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel)
                                If sonuc_msgbxkyt = MsgBoxResult.Cancel Then
                                    Exit Sub
                                Else
                                    ScheduleData.Plan.HasSavedDistribution = False
                                    CancelDeployment(0, "atanan_ekle", False, False)
                                End If
                            End If

                            ' File number 1 is opened in Random mode with 5000-byte records, and
                            ' every record is read into CodeList. Record 1 is the counts record:
                            ' Names(0) to Names(3) hold the teacher, course, branch and assignment
                            ' counts, and Names(41) holds "Sayılar".
                            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)

                            FileGet(1, ScheduleData.CodeList, 1)
                            ' CByte limits the stored assignment count to 0–255. A count of 0
                            ' leaves Assignments as it was.
                            ScheduleData.Plan.AssignmentCount = CByte(ScheduleData.CodeList.Names(3))
                            If ScheduleData.Plan.AssignmentCount <> 0 Then
                                ReDim ScheduleData.Assignments(ScheduleData.Plan.AssignmentCount - 1)
                            End If
                            FilterCombo.Items.Add("Tümü")


                            ' The scan starts at record 1. That record's type is "Sayılar", so the
                            ' "Atanan" test never matches it.
                            Dim kayit_no As Short = 1

                            Do
                                ' EOF is tested before each read. Reaching the end without a free
                                ' assignment record means nothing is written, and the loop ends
                                ' after the message.
                                If EOF(1) Then
                                    MsgBox("Atanan Sayısı sınırı 100'dür!")
                                    Exit Do
                                End If
                                FileGet(1, ScheduleData.CodeList, kayit_no)


                                ' Names(41) holds the record type and Names(42) its in-use flag as
                                ' text. A record is reused only when its type is "Atanan" and its
                                ' flag reads "False".
                                If ScheduleData.CodeList.Names(41) = "Atanan" And ScheduleData.CodeList.Names(42) = "False" Then ' kayit durumu: False ise dosya kullanilmamaktadir!

                                    ' The new record's code goes in Names(0), followed by the
                                    ' class index, course index and lesson count. Names(5) onward
                                    ' get one checkbox state per branch, so SlotList needs at
                                    ' least BranchCount items. Names(100) to Names(149) get one
                                    ' "False" per week hour (Week.Count 50).
                                    Dim yeni_kayit_no As String = GenerateUniqueCode(1)
                                    ScheduleData.CodeList.Names(0) = yeni_kayit_no
                                    ScheduleData.CodeList.Names(1) = CStr(ClassComboBox.SelectedIndex)
                                    ScheduleData.CodeList.Names(2) = CStr(CourseComboBox.SelectedIndex)
                                    ScheduleData.CodeList.Names(3) = CStr(ComboBox2.SelectedItem)
                                    ScheduleData.CodeList.Names(4) = ""

                                    For sroncncc As Integer = 0 To ScheduleData.Plan.BranchCount - 1
                                        ScheduleData.CodeList.Names(5 + sroncncc) = CStr(SlotList.Items(sroncncc).Checked)
                                    Next
                                    For sroncncx As Integer = 0 To ScheduleData.Week.Count - 1
                                        ScheduleData.CodeList.Names(100 + sroncncx) = "False"
                                    Next

                                    ScheduleData.CodeList.Names(201) = 0
                                    ' Under Option Strict Off, True is stored as the text "True".
                                    ' That is the text the delete scans test for an active record.
                                    ScheduleData.CodeList.Names(42) = True

                                    ' The filled record is written back to its own position before
                                    ' record 1 is read again, because CodeList holds only one
                                    ' record at a time.
                                    FilePut(1, ScheduleData.CodeList, kayit_no)

                                    ' Teacher, course and branch counts are copied from Plan. The
                                    ' assignment count is the value read from the file plus one: a
                                    ' file that said 7 now says 8.
                                    FileGet(1, ScheduleData.CodeList, 1)
                                    ScheduleData.CodeList.Names(0) = ScheduleData.Plan.TeacherCount
                                    ScheduleData.CodeList.Names(1) = ScheduleData.Plan.CourseCount
                                    ScheduleData.CodeList.Names(2) = ScheduleData.Plan.BranchCount
                                    ScheduleData.CodeList.Names(3) = ScheduleData.Plan.AssignmentCount + 1
                                    ScheduleData.CodeList.Names(41) = "Sayılar"
                                    ScheduleData.CodeList.Names(42) = True
                                    FilePut(1, ScheduleData.CodeList, 1)

                                    FileClose(1)
                                    Exit Do
                                End If
                                kayit_no = kayit_no + 1
                            Loop

                            FileClose(1)
                            ' This refresh runs both when a record was added and when the end of
                            ' the file was reached without one.
                            ResetAndRefresh()
                        End If
                    End If
                End If
            Else
                MsgBox(ScheduleData.MessageTexts(4))
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0))
        End If


    End Sub

    ''' <summary>
    ''' Empties the teacher entry fields and puts the cursor back in the name box, ready for the
    ''' next entry.
    ''' </summary>
    Private Sub ClearInputsClick(sender As Object, e As EventArgs) Handles ApplyButton3.Click

        FullNameBox.Text = ""
        ClassNameBox.Text = ""
        AreaCombo.Text = ""
        MaxCourseCombo.SelectedIndex = -1
        FullNameBox.Focus()

    End Sub

    ''' <summary>
    ''' Removes the course selected in AssignmentList2 by finding its active "Ders" record and
    ''' setting its flag to "False". It then writes record 1 with the course count lowered by one.
    ''' It refuses while any assignment exists, and that check comes before the running-distribution
    ''' check.
    ''' </summary>
    Private Sub DeleteCourseClick(sender As Object, e As EventArgs) Handles aeu.Click

        If ScheduleData.IsLoaded Then

            If ScheduleData.Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information)
            Else


                If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                    If ScheduleData.Plan.CourseCount > 0 Then
                        ' AndAlso stops SubItems(1) from being read when the row has only one
                        ' column. Such a row is treated as no selection.
                        If AssignmentList2.SelectedItems.Count <> 0 AndAlso AssignmentList2.SelectedItems(0).SubItems.Count > 1 Then

                            ' MsgBox returns a MsgBoxResult; it is kept as an Integer and compared
                            ' with Yes.
                            Dim ds As Integer = MsgBox(AssignmentList2.SelectedItems(0).SubItems(1).Text & "  dersini silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)

                            If ds = MsgBoxResult.Yes Then
                                If ScheduleData.IsDistributed Then
                                    Dim sonuc_msgbxkyt As MsgBoxResult = MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel)
                                    If sonuc_msgbxkyt = MsgBoxResult.Cancel Then
                                        Exit Sub
                                    Else
                                        ScheduleData.Plan.HasSavedDistribution = False
                                        CancelDeployment(0, "ders_sil", False, False)
                                    End If
                                End If
                                ' The same file layout as in AssignCourseClick is used: file
                                ' number 1, Random mode, 5000-byte records.
                                FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)


                                Dim kayit_no As Short = 1


                                Do
                                    If EOF(1) Then
                                        Exit Do
                                    End If
                                    FileGet(1, ScheduleData.CodeList, kayit_no)

                                    ' A course is matched by the name text in Names(1). If two
                                    ' active courses share a name, only the first one in file
                                    ' order is changed.
                                    If ScheduleData.CodeList.Names(41) = "Ders" And ScheduleData.CodeList.Names(42) = "True" Then
                                        If ScheduleData.CodeList.Names(1) = AssignmentList2.SelectedItems(0).SubItems(1).Text Then
                                            ScheduleData.CodeList.Names(0) = CourseName.Text
                                            ScheduleData.CodeList.Names(1) = CourseBox.Text
                                            ScheduleData.CodeList.Names(2) = CourseCode.Text
                                            ' This assignment replaces the one just above it.
                                            ' Names(2) therefore ends up holding the numeric value
                                            ' of the weekly-hours box.
                                            ScheduleData.CodeList.Names(2) = Val(ClassWeeklyHoursCombo.Text)

                                            ScheduleData.CodeList.Names(3) = Val(ClassCountComboBox.Text)
                                            ScheduleData.CodeList.Names(4) = Val(ClassComboBox2.Text)
                                            ScheduleData.CodeList.Names(5) = Val(ClassCombo.Text)


                                            ' Val gives 0 for empty or non-numeric text. Names(6)
                                            ' to Names(33) repeat the seven period boxes four
                                            ' times, 28 values in all, and Names(34) is left
                                            ' untouched.
                                            ScheduleData.CodeList.Names(6) = Val(ClassPeriodCombos(0).Text)
                                            ScheduleData.CodeList.Names(7) = Val(ClassPeriodCombos(1).Text)
                                            ScheduleData.CodeList.Names(8) = Val(ClassPeriodCombos(2).Text)
                                            ScheduleData.CodeList.Names(9) = Val(ClassPeriodCombos(3).Text)
                                            ScheduleData.CodeList.Names(10) = Val(ClassPeriodCombos(4).Text)
                                            ScheduleData.CodeList.Names(11) = Val(ClassPeriodCombos(5).Text)
                                            ScheduleData.CodeList.Names(12) = Val(ClassPeriodCombos(6).Text)

                                            ScheduleData.CodeList.Names(13) = Val(ClassPeriodCombos(0).Text)
                                            ScheduleData.CodeList.Names(14) = Val(ClassPeriodCombos(1).Text)
                                            ScheduleData.CodeList.Names(15) = Val(ClassPeriodCombos(2).Text)
                                            ScheduleData.CodeList.Names(16) = Val(ClassPeriodCombos(3).Text)
                                            ScheduleData.CodeList.Names(17) = Val(ClassPeriodCombos(4).Text)
                                            ScheduleData.CodeList.Names(18) = Val(ClassPeriodCombos(5).Text)
                                            ScheduleData.CodeList.Names(19) = Val(ClassPeriodCombos(6).Text)

                                            ScheduleData.CodeList.Names(20) = Val(ClassPeriodCombos(0).Text)
                                            ScheduleData.CodeList.Names(21) = Val(ClassPeriodCombos(1).Text)
                                            ScheduleData.CodeList.Names(22) = Val(ClassPeriodCombos(2).Text)
                                            ScheduleData.CodeList.Names(23) = Val(ClassPeriodCombos(3).Text)
                                            ScheduleData.CodeList.Names(24) = Val(ClassPeriodCombos(4).Text)
                                            ScheduleData.CodeList.Names(25) = Val(ClassPeriodCombos(5).Text)
                                            ScheduleData.CodeList.Names(26) = Val(ClassPeriodCombos(6).Text)
                                            ScheduleData.CodeList.Names(27) = Val(ClassPeriodCombos(0).Text)
                                            ScheduleData.CodeList.Names(28) = Val(ClassPeriodCombos(1).Text)
                                            ScheduleData.CodeList.Names(29) = Val(ClassPeriodCombos(2).Text)
                                            ScheduleData.CodeList.Names(30) = Val(ClassPeriodCombos(3).Text)
                                            ScheduleData.CodeList.Names(31) = Val(ClassPeriodCombos(4).Text)
                                            ScheduleData.CodeList.Names(32) = Val(ClassPeriodCombos(5).Text)
                                            ScheduleData.CodeList.Names(33) = Val(ClassPeriodCombos(6).Text)

                                            ScheduleData.CodeList.Names(35) = Val(ExtraValue1.Text)
                                            ScheduleData.CodeList.Names(36) = Val(ElectiveHours.Text)
                                            ScheduleData.CodeList.Names(37) = Val(ActivityHours.Text)
                                            ScheduleData.CodeList.Names(38) = Val(ExtraValue4.Text)
                                            ' The record stays in the file with its "Ders" type;
                                            ' only the "False" flag marks it as deleted, so later
                                            ' scans skip it as inactive.
                                            ScheduleData.CodeList.Names(42) = "False"
                                            FilePut(1, ScheduleData.CodeList, kayit_no)

                                            ' Record 1 is rebuilt from Plan, with the course count
                                            ' one lower. Example: a Plan.CourseCount of 12 is
                                            ' written as 11.
                                            ScheduleData.CodeList.Names(0) = ScheduleData.Plan.TeacherCount
                                            ScheduleData.CodeList.Names(1) = ScheduleData.Plan.CourseCount - 1
                                            ScheduleData.CodeList.Names(2) = ScheduleData.Plan.BranchCount
                                            ScheduleData.CodeList.Names(3) = ScheduleData.Plan.AssignmentCount
                                            ScheduleData.CodeList.Names(41) = "Sayılar"
                                            ScheduleData.CodeList.Names(42) = True
                                            FilePut(1, ScheduleData.CodeList, 1)
                                            FileClose(1)

                                            ' Exit Sub follows straight after, so the FileClose
                                            ' and the end of the loop below are skipped once a
                                            ' course has been removed.
                                            OnSubjectCountChanged()
                                            Exit Sub
                                        End If
                                    End If

                                    kayit_no = kayit_no + 1
                                Loop
                                ' This point is reached only when no active course with the
                                ' selected name was found, and nothing has been written.
                                FileClose(1)

                            Else
                                Exit Sub
                            End If

                        Else
                            MsgBox("Ders seçiniz.")
                        End If

                    Else
                        MsgBox("Kayıtlı Ders bulunmamaktadır!")
                    End If

                Else
                    MsgBox(ScheduleData.MessageTexts(4))
                End If
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0))
        End If


    End Sub

    ''' <summary>
    ''' Frees the assignment selected in AssignmentList. The row's Tag is matched against the code
    ''' kept in Names(0) of each active "Atanan" record. The freed record becomes the kind of slot
    ''' AssignCourseClick looks for.
    ''' </summary>
    Private Sub DeleteAssignmentClick(sender As Object, e As EventArgs) Handles agb.Click

        If ScheduleData.IsLoaded Then
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                ' A selected row is checked before the assignment count. The row must have a
                ' second column for the confirmation text.
                If AssignmentList.SelectedItems.Count <> 0 Then
                    If ScheduleData.Plan.AssignmentCount <> 0 Then
                        Dim ds As Short = MsgBox(AssignmentList.SelectedItems(0).SubItems(1).Text & "'i silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)

                        If ds = MsgBoxResult.Yes Then

                            If ScheduleData.IsDistributed Then
                                Dim sonuc_msgbxkyt As MsgBoxResult = MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel)
                                If sonuc_msgbxkyt = MsgBoxResult.Cancel Then
                                    Exit Sub
                                Else
                                    ScheduleData.Plan.HasSavedDistribution = False
                                    CancelDeployment(0, "", False, False)
                                End If

                            End If
                            ' File number 1 is reopened in the same Random 5000-byte layout as the
                            ' other handlers.
                            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)

                            Dim kayit_no As Integer = 1
                            Do
                                If EOF(1) Then
                                    Exit Do
                                End If

                                FileGet(1, ScheduleData.CodeList, kayit_no)

                                If ScheduleData.CodeList.Names(41) = "Atanan" And ScheduleData.CodeList.Names(42) = "True" Then
                                    ' Only the first active assignment whose code equals the row's
                                    ' Tag is freed.
                                    If ScheduleData.CodeList.Names(0) = AssignmentList.SelectedItems(0).Tag Then

                                        ScheduleData.CodeList.Names(0) = CStr(ClassComboBox.SelectedIndex)
                                        ScheduleData.CodeList.Names(1) = CStr(CourseComboBox.SelectedIndex)
                                        ScheduleData.CodeList.Names(2) = CStr(ComboBox2.SelectedItem)


                                        ' The Boolean False is stored as the text "False". That is
                                        ' exactly what AssignCourseClick's free-slot test compares
                                        ' with, so this record can be filled again.
                                        ScheduleData.CodeList.Names(42) = False

                                        FilePut(1, ScheduleData.CodeList, kayit_no)

                                        ' Unlike the course deletion, record 1 is read fresh
                                        ' before its counts are set. An assignment count of 8
                                        ' becomes 7.
                                        FileGet(1, ScheduleData.CodeList, 1)
                                        ScheduleData.CodeList.Names(0) = ScheduleData.Plan.TeacherCount
                                        ScheduleData.CodeList.Names(1) = ScheduleData.Plan.CourseCount
                                        ScheduleData.CodeList.Names(2) = ScheduleData.Plan.BranchCount
                                        ScheduleData.CodeList.Names(3) = ScheduleData.Plan.AssignmentCount - 1
                                        ScheduleData.CodeList.Names(41) = "Sayılar"
                                        ScheduleData.CodeList.Names(42) = True
                                        FilePut(1, ScheduleData.CodeList, 1)

                                        FileClose(1)
                                        ' The list is rebuilt from the data rather than by
                                        ' removing one row. Exit Sub then skips the FileClose and
                                        ' ResetAndRefresh below, which run only when no record
                                        ' matched.
                                        AssignmentList.Items.Clear()
                                        LoadAssignments()
                                        ShowUnderfilledWarnings("")
                                        Exit Sub

                                    End If
                                End If
                                kayit_no = kayit_no + 1
                            Loop
                            FileClose(1)
                            ResetAndRefresh()
                        Else
                            Exit Sub
                        End If

                    Else
                        MsgBox("Atanmış ders bulunmamaktadır.")
                    End If
                Else
                    MsgBox("Ders Dağılımı seçiniz!")
                End If

            Else
                MsgBox(ScheduleData.MessageTexts(4))
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0))
        End If

    End Sub

    ''' <summary>
    ''' Empties the course code, name and description boxes and puts the cursor in the name box.
    ''' </summary>
    Private Sub ClearCourseFields(sender As Object, e As EventArgs) Handles ApplyButton4.Click
        CourseCode.Text = ""
        CourseName.Text = ""
        CourseBox.Text = ""
        CourseName.Focus()
    End Sub

End Class
