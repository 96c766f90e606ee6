Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Each check below ends the handler with Exit Sub, so nothing reaches the record file until
    ''' all of them pass. Without a loaded plan, MessageTexts(0) is shown instead.
    ''' </summary>
    Private Sub SaveCourse2(ByVal a As Object, ByVal b As EventArgs) Handles SaveCourseButton.Click
        If ScheduleData.IsLoaded Then
            ' While DistributionStatus equals either of these two texts, nothing is written and
            ' MessageTexts(4) is shown.
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                Dim i As Integer, toplam As Integer, kayıtlı As Boolean
                kayıtlı = False
                toplam = 0
                ' Only enabled combos count, and Val turns blank or non-numeric text into 0. With
                ' enabled slots 2, 2, 1 and a weekly total of 6, toplam is 5 and the save is
                ' refused. A sum above the total passes.
                For i = 0 To 6
                    If ClassPeriodCombos.Item(i).Enabled Then toplam = toplam + Val(ClassPeriodCombos.Item(i).Text)
                Next
                If toplam < Val(ClassWeeklyHoursCombo.Text) Then
                    ' The Footnote value picks the grade number in the message. This first check
                    ' reports 1, 5 or 9, and each later check adds one, so for "Ortaokul" the four
                    ' checks report 5 to 8.
                    If ScheduleData.Plan.Footnote = "İlkokul" Then MsgBox("1. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Ortaokul" Then MsgBox("5. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Lise" Then MsgBox("9. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' The second group of seven combos is checked against ClassCountComboBox in the
                ' same way, and the third and fourth groups follow against ClassComboBox2 and
                ' ClassCombo.
                toplam = 0
                For i = 0 To 6
                    If CategorySelectors.Item(i).Enabled Then toplam = toplam + Val(CategorySelectors.Item(i).Text)
                Next
                If kayıtlı Then
                    MsgBox("Bu ders zaten kayıtlı!")
                    CourseName.SelectionStart = 0
                    CourseName.SelectionLength = Len(CourseName.Text)
                    CourseName.Focus()
                    Exit Sub
                End If
                If toplam < Val(ClassCountComboBox.Text) Then
                    If ScheduleData.Plan.Footnote = "İlkokul" Then MsgBox("2. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Ortaokul" Then MsgBox("6. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Lise" Then MsgBox("10. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    Exit Sub
                End If
                toplam = 0
                For i = 0 To 6
                    If Grade3Days.Item(i).Enabled Then toplam = toplam + Val(Grade3Days.Item(i).Text)
                Next
                If toplam < Val(ClassComboBox2.Text) Then
                    If ScheduleData.Plan.Footnote = "İlkokul" Then MsgBox("3. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Ortaokul" Then MsgBox("7. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Lise" Then MsgBox("11. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    Exit Sub
                End If
                toplam = 0
                For i = 0 To 6
                    If Grade4Days.Item(i).Enabled Then toplam = toplam + Val(Grade4Days.Item(i).Text)
                Next
                If toplam < Val(ClassCombo.Text) Then
                    If ScheduleData.Plan.Footnote = "İlkokul" Then MsgBox("4. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Ortaokul" Then MsgBox("8. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    If ScheduleData.Plan.Footnote = "Lise" Then MsgBox("12. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Name and short-name checks come only after all four slot sums have passed.
                If CourseName.Text = "" Then
                    MsgBox("Ders adı girilmedi!")
                    CourseName.Focus()
                    Exit Sub
                End If
                If CourseBox.Text = "" Then
                    MsgBox("Ders için kısa bir ad giriniz!")
                    CourseBox.Focus()
                    Exit Sub
                End If
                ' If a distribution exists, the user must confirm. It is then cancelled and marked
                ' unsaved before the file is opened, so a Cancel leaves both untouched.
                If ScheduleData.IsDistributed Then
                    If MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
                    ScheduleData.Plan.HasSavedDistribution = False
                    CancelDeployment(0, "", False, False)
                End If
                ' File number 1 and 5000-byte random records match the layout that LoadCourses
                ' reads, so no other file may be open under number 1 here.
                FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
                ' Record 1 is the header, and its field 1 holds the course count.
                FileGet(1, ScheduleData.CodeList, 1)
                ScheduleData.Plan.CourseCount = ScheduleData.CodeList.Names(1)
                ' ReDim Preserve keeps the existing Courses entries while resizing. A count of 0
                ' leaves the array as it was.
                If ScheduleData.Plan.CourseCount <> 0 Then ReDim Preserve ScheduleData.Courses(ScheduleData.Plan.CourseCount - 1)
                FilterCombo.Items.Add("Tümü")
                Dim dn As Short
                dn = 1
                ' First scan: any live course record (field 41 "Ders", field 42 "True") with the
                ' same full name in field 1 stops the save before anything is written.
                Do Until EOF(1)
                    FileGet(1, ScheduleData.CodeList, dn)
                    If ScheduleData.CodeList.Names(41) = "Ders" And ScheduleData.CodeList.Names(42) = "True" Then
                        If ScheduleData.CodeList.Names(1) = CourseName.Text Then
                            MsgBox("Bu ders mevcut!")
                            FileClose(1)
                            Exit Sub
                        End If
                    End If
                    dn = dn + 1
                Loop
                ' The scans read by explicit record number, so resetting dn is what actually
                ' restarts the second scan at record 1.
                Seek(1, 1)
                dn = 1
                ' Second scan: the same test on the short name in field 2.
                Do Until EOF(1)
                    FileGet(1, ScheduleData.CodeList, dn)
                    If ScheduleData.CodeList.Names(41) = "Ders" And ScheduleData.CodeList.Names(42) = "True" Then
                        If ScheduleData.CodeList.Names(2) = CourseBox.Text Then
                            MsgBox("Bu kısa ada sahip ders mevcut!")
                            FileClose(1)
                            Exit Sub
                        End If
                    End If
                    dn = dn + 1
                Loop
                Seek(1, 1)
                dn = 1
                ' Third pass: the first course record whose field 42 is "False" is reused as a
                ' free slot. If EOF comes first, the limit message is shown, and the file is still
                ' closed and OnSubjectCountChanged still runs below.
                Do
                    If EOF(1) Then
                        MsgBox("Ders Sayısı sınırı 100'dür!")
                        Exit Do
                    End If
                    FileGet(1, ScheduleData.CodeList, dn)
                    If ScheduleData.CodeList.Names(41) = "Ders" And ScheduleData.CodeList.Names(42) = "False" Then
                        ' Field layout: 0 code, 1 full name, 2 short name, 3 to 6 the four weekly
                        ' totals, then seven slots per group in fields 7–13, 14–20, 21–27 and
                        ' 28–34. Group g, slot s lands in field 7 + 7*g + s. LoadCourses reads
                        ' these back in the same positions.
                        ScheduleData.CodeList.Names(0) = CourseCode.Text
                        ScheduleData.CodeList.Names(1) = CourseName.Text
                        ScheduleData.CodeList.Names(2) = CourseBox.Text
                        ScheduleData.CodeList.Names(3) = Val(ClassWeeklyHoursCombo.Text)
                        ScheduleData.CodeList.Names(4) = Val(ClassCountComboBox.Text)
                        ScheduleData.CodeList.Names(5) = Val(ClassComboBox2.Text)
                        ScheduleData.CodeList.Names(6) = Val(ClassCombo.Text)
                        ScheduleData.CodeList.Names(7) = Val(ClassPeriodCombos.Item(0).Text)
                        ScheduleData.CodeList.Names(8) = Val(ClassPeriodCombos.Item(1).Text)
                        ScheduleData.CodeList.Names(9) = Val(ClassPeriodCombos.Item(2).Text)
                        ScheduleData.CodeList.Names(10) = Val(ClassPeriodCombos.Item(3).Text)
                        ScheduleData.CodeList.Names(11) = Val(ClassPeriodCombos.Item(4).Text)
                        ScheduleData.CodeList.Names(12) = Val(ClassPeriodCombos.Item(5).Text)
                        ScheduleData.CodeList.Names(13) = Val(ClassPeriodCombos.Item(6).Text)
                        ScheduleData.CodeList.Names(14) = Val(CategorySelectors.Item(0).Text)
                        ScheduleData.CodeList.Names(15) = Val(CategorySelectors.Item(1).Text)
                        ScheduleData.CodeList.Names(16) = Val(CategorySelectors.Item(2).Text)
                        ScheduleData.CodeList.Names(17) = Val(CategorySelectors.Item(3).Text)
                        ScheduleData.CodeList.Names(18) = Val(CategorySelectors.Item(4).Text)
                        ScheduleData.CodeList.Names(19) = Val(CategorySelectors.Item(5).Text)
                        ScheduleData.CodeList.Names(20) = Val(CategorySelectors.Item(6).Text)
                        ScheduleData.CodeList.Names(21) = Val(Grade3Days.Item(0).Text)
                        ScheduleData.CodeList.Names(22) = Val(Grade3Days.Item(1).Text)
                        ScheduleData.CodeList.Names(23) = Val(Grade3Days.Item(2).Text)
                        ScheduleData.CodeList.Names(24) = Val(Grade3Days.Item(3).Text)
                        ScheduleData.CodeList.Names(25) = Val(Grade3Days.Item(4).Text)
                        ScheduleData.CodeList.Names(26) = Val(Grade3Days.Item(5).Text)
                        ScheduleData.CodeList.Names(27) = Val(Grade3Days.Item(6).Text)
                        ScheduleData.CodeList.Names(28) = Val(Grade4Days.Item(0).Text)
                        ScheduleData.CodeList.Names(29) = Val(Grade4Days.Item(1).Text)
                        ScheduleData.CodeList.Names(30) = Val(Grade4Days.Item(2).Text)
                        ScheduleData.CodeList.Names(31) = Val(Grade4Days.Item(3).Text)
                        ScheduleData.CodeList.Names(32) = Val(Grade4Days.Item(4).Text)
                        ScheduleData.CodeList.Names(33) = Val(Grade4Days.Item(5).Text)
                        ScheduleData.CodeList.Names(34) = Val(Grade4Days.Item(6).Text)
                        ' Field 35 always gets this literal text. Fields 36 to 39 are what
                        ' LoadCourses loads into Ends(0..3).
                        ScheduleData.CodeList.Names(35) = "rastgele"
                        ScheduleData.CodeList.Names(36) = Val(ExtraValue1.Text)
                        ScheduleData.CodeList.Names(37) = Val(ElectiveHours.Text)
                        ScheduleData.CodeList.Names(38) = Val(ActivityHours.Text)
                        ScheduleData.CodeList.Names(39) = Val(ExtraValue4.Text)
                        ' Field 41 still holds "Ders" from the record just read, so only field 42
                        ' has to change to mark the slot live.
                        ScheduleData.CodeList.Names(42) = True
                        ' The course goes back to the same record number it was read from, which
                        ' overwrites the free slot in place.
                        FilePut(1, ScheduleData.CodeList, dn)
                        ' The same buffer is reused to build the header. Fields 4 to 40 are not
                        ' cleared, so the header record also carries the new course's values in
                        ' them.
                        ScheduleData.CodeList.Names(0) = ScheduleData.Plan.TeacherCount
                        ' The stored count is the header count read at the start plus one. With 12
                        ' courses, 13 is written.
                        ScheduleData.CodeList.Names(1) = ScheduleData.Plan.CourseCount + 1
                        ScheduleData.CodeList.Names(2) = ScheduleData.Plan.BranchCount
                        ScheduleData.CodeList.Names(3) = ScheduleData.Plan.AssignmentCount
                        ScheduleData.CodeList.Names(41) = "Sayılar"
                        ScheduleData.CodeList.Names(42) = True
                        ' The header is written only after the course record, and only when a free
                        ' slot was found.
                        FilePut(1, ScheduleData.CodeList, 1)
                        ' The name boxes are cleared for the next entry. The slot combos keep
                        ' their values.
                        CourseName.Text = ""
                        CourseBox.Text = ""
                        CourseName.Focus()
                        Exit Do
                    End If
                    dn = dn + 1
                Loop
                FileClose(1)
                ' Runs after the file is closed, on every path that reaches the end of the scan.
                OnSubjectCountChanged()
            Else : MsgBox(ScheduleData.MessageTexts(4))
            End If
        Else : MsgBox(ScheduleData.MessageTexts(0))
        End If
    End Sub

    ''' <summary>
    ''' Updates the one live "Atanan" record whose field 0 matches the Tag of the first selected
    ''' list item. No new record is ever created here.
    ''' </summary>
    Private Sub AssignTeacher(ByVal a As Object, ByVal b As EventArgs) Handles AssignTeacherButton.Click
        If ScheduleData.IsLoaded Then
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                Dim isChecked As Boolean, dn, df As Short
                ' A selected assignment is required, and so is a nonzero header assignment count.
                If AssignmentList.SelectedItems.Count <> 0 Then
                    If ScheduleData.Plan.AssignmentCount <> 0 Then
                        ' These checks test only for empty text. The indexes stored below can
                        ' still be -1 if the text was typed rather than picked.
                        If ClassComboBox.Text = "" Then MsgBox("Öğretmen girilmedi") : Exit Sub
                        If CourseComboBox.Text = "" Then MsgBox("Ders girilmedi") : Exit Sub
                        If ComboBox2.Text = "" Then MsgBox("Ders Sayısı girilmedi") : Exit Sub
                        ' Same confirmation and cancellation of an existing distribution as in
                        ' SaveCourse2.
                        If ScheduleData.IsDistributed Then
                            If MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
                            ScheduleData.Plan.HasSavedDistribution = False
                            CancelDeployment(0, "", False, False)
                        End If
                        FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
                        dn = 1
                        Do Until EOF(1)
                            FileGet(1, ScheduleData.CodeList, dn)
                            If ScheduleData.CodeList.Names(41) = "Atanan" And ScheduleData.CodeList.Names(42) = "True" Then
                                ' The loose comparison is done against the Tag object of the first
                                ' selected item.
                                If ScheduleData.CodeList.Names(0) = AssignmentList.SelectedItems(0).Tag Then
                                    ' Indexes are stored, not texts, so the combo item order must
                                    ' match the order used when the record is read back.
                                    ScheduleData.CodeList.Names(1) = ClassComboBox.SelectedIndex
                                    ScheduleData.CodeList.Names(2) = CourseComboBox.SelectedIndex
                                    ScheduleData.CodeList.Names(3) = ComboBox2.SelectedItem
                                    ' Fields 5 onward take one checked state per branch. With
                                    ' BranchCount 3, fields 5, 6 and 7 are written. SlotList must
                                    ' have at least BranchCount items, and field 4 is left as it
                                    ' was.
                                    For df = 0 To ScheduleData.Plan.BranchCount - 1
                                        isChecked = SlotList.Items(df).Checked
                                        ScheduleData.CodeList.Names(5 + df) = SlotList.Items(df).Checked
                                    Next
                                    ScheduleData.CodeList.Names(42) = True
                                    FilePut(1, ScheduleData.CodeList, dn)
                                    ' The file is closed before ResetAndRefresh runs, which leaves
                                    ' file number 1 free for it.
                                    FileClose(1)
                                    ResetAndRefresh() : Exit Sub
                                End If
                            End If
                            dn = dn + 1
                        Loop
                        ' If no record matched, the file is closed without any write or message.
                        FileClose(1)
                    Else : MsgBox("Atanmış ders bulunmamaktadır.")
                    End If
                Else : MsgBox("Ders Dağılımı seçiniz!")
                End If
                Else : MsgBox(ScheduleData.MessageTexts(4))
            End If
        Else : MsgBox(ScheduleData.MessageTexts(0))
        End If
    End Sub

End Class
