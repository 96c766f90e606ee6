Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SaveCourse handles SaveButton clicks. It passes a chain of guards: data loaded, no
    ''' distribution in progress, and a course row selected with at least two subitems. It then
    ''' checks four groups of seven day combos against their weekly-hour combos, and only when all
    ''' four pass does it rewrite the matching course record in the random-access file. Each failing
    ''' guard shows a message and writes nothing.
    ''' </summary>
    Private Sub SaveCourse(ByVal a As System.Object, ByVal b As System.EventArgs) Handles SaveButton.Click
        If ScheduleData.IsLoaded = True Then
            ' Both comparisons are always evaluated, because And does not short-circuit. Saving is
            ' refused while DistributionStatus equals either of these two texts, and
            ' MessageTexts(4) is shown instead.
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                ' SubItems(1) holds the course name used later to find the record, so the row
                ' needs at least two subitems. AndAlso stops SelectedItems(0) from being read when
                ' nothing is selected.
                If AssignmentList2.SelectedItems.Count <> 0 AndAlso AssignmentList2.SelectedItems(0).SubItems.Count > 1 Then
                    If AssignmentList2.Items.Count <> 0 Then
                        ' banz collects the summed day values of the group being checked, and dihi
                        ' walks the seven day combos at indexes 0 to 6. mekan starts False and is
                        ' never set in this method, so both of its checks fall through.
                        Dim banz, dihi As Integer
                        Dim mekan As Boolean = False
                        ' When a distribution already exists, the user must confirm
                        ' MessageTexts(3) before the edit goes on. After confirmation, the
                        ' saved-distribution flag is cleared and CancelDeployment runs before any
                        ' validation, so the old distribution is dropped even if validation later
                        ' fails.
                        If ScheduleData.IsDistributed = True Then
                            Dim msgg = MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel)
                            If msgg = MsgBoxResult.Cancel Then
                                Exit Sub
                            Else
                                ScheduleData.Plan.HasSavedDistribution = False
                                CancelDeployment(0, "", False, False)
                            End If
                        End If
                        ' The first group sums the seven ClassPeriodCombos and skips disabled
                        ' ones; Val turns blank or non-numeric text into 0. For example, enabled
                        ' days of 2, 2, 0 and 1 with the rest disabled give banz 5. That fails
                        ' when ClassWeeklyHoursCombo is 6 and passes when it is 5.
                        banz = 0
                        For dihi = 0 To 6
                            If ClassPeriodCombos.Item(dihi).Enabled = True Then
                                banz += Val(ClassPeriodCombos.Item(dihi).Text)
                            End If
                        Next
                        ' Only a shortfall is rejected; day totals above the weekly hours pass.
                        ' The grade in the message depends on Plan.Footnote: İlkokul reports 1,
                        ' Ortaokul 5 and Lise 9. Any other Footnote shows no message, and nothing
                        ' is saved either way.
                        If banz < Val(ClassWeeklyHoursCombo.Text) Then
                            If ScheduleData.Plan.Footnote = "İlkokul" Then
                                MsgBox("1. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                            End If
                            If ScheduleData.Plan.Footnote = "Ortaokul" Then
                                MsgBox("5. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                            End If
                            If ScheduleData.Plan.Footnote = "Lise" Then
                                MsgBox("9. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                            End If
                        Else
                            ' The second group repeats the same sum with CategorySelectors and
                            ' compares it against ClassCountComboBox. A shortfall reports grade 2,
                            ' 6 or 10.
                            banz = 0
                            For dihi = 0 To 6
                                If CategorySelectors.Item(dihi).Enabled = True Then
                                    banz += Val(CategorySelectors.Item(dihi).Text)
                                End If
                            Next
                            If mekan = True Then
                                MsgBox("Bu ders zaten kayıtlı!")
                                CourseName.SelectionStart = 0
                                CourseName.SelectionLength = Len(CourseName.Text)
                                CourseName.Focus()
                                Exit Sub
                            End If
                            If banz < Val(ClassCountComboBox.Text) Then

                                If ScheduleData.Plan.Footnote = "İlkokul" Then
                                    MsgBox("2. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                End If
                                If ScheduleData.Plan.Footnote = "Ortaokul" Then
                                    MsgBox("6. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                End If
                                If ScheduleData.Plan.Footnote = "Lise" Then
                                    MsgBox("10. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                End If
                            Else
                                ' The third group compares the sum of Grade3Days against
                                ' ClassComboBox2. A shortfall reports grade 3, 7 or 11.
                                banz = 0
                                For dihi = 0 To 6
                                    If Grade3Days.Item(dihi).Enabled = True Then
                                        banz += Val(Grade3Days.Item(dihi).Text)
                                    End If
                                Next
                                If banz < Val(ClassComboBox2.Text) Then

                                    If ScheduleData.Plan.Footnote = "İlkokul" Then
                                        MsgBox("3. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                    End If
                                    If ScheduleData.Plan.Footnote = "Ortaokul" Then
                                        MsgBox("7. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                    End If
                                    If ScheduleData.Plan.Footnote = "Lise" Then
                                        MsgBox("11. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                    End If
                                Else
                                    ' The fourth group compares the sum of Grade4Days against
                                    ' ClassCombo. A shortfall reports grade 4, 8 or 12, and the
                                    ' Else branch is reached only when all four groups met their
                                    ' weekly totals.
                                    banz = 0

                                    For dihi = 0 To 6
                                        If Grade4Days.Item(dihi).Enabled = True Then
                                            banz += Val(Grade4Days.Item(dihi).Text)
                                        End If
                                    Next
                                    If banz < Val(ClassCombo.Text) Then

                                        If ScheduleData.Plan.Footnote = "İlkokul" Then
                                            MsgBox("4. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                        End If
                                        If ScheduleData.Plan.Footnote = "Ortaokul" Then
                                            MsgBox("8. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                        End If
                                        If ScheduleData.Plan.Footnote = "Lise" Then
                                            MsgBox("12. Sınıflar için düzgün ders dağılımı yapınız!", MsgBoxStyle.Information)
                                        End If
                                    Else
                                        ' Opens ScheduleData.FilePath as file number 1 in random
                                        ' mode with a record length of 5000. The number 1 is
                                        ' hard-coded, so no other file may hold that number at
                                        ' this point. Records count from 1, and yd is the record
                                        ' number that is read and, on a match, written back.
                                        FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
                                        Dim yd As Short = 1
                                        Do Until EOF(1)
                                            FileGet(1, ScheduleData.CodeList, yd)
                                            ' Only records with Names(41) equal to "Ders" and
                                            ' Names(42) equal to "True" are candidates. The first
                                            ' one whose Names(1) equals the selected row's
                                            ' SubItems(1) is updated, so later records with the
                                            ' same name stay untouched.
                                            If ScheduleData.CodeList.Names(41) = "Ders" And ScheduleData.CodeList.Names(42) = "True" Then
                                                If ScheduleData.CodeList.Names(1) = AssignmentList2.SelectedItems(0).SubItems(1).Text Then
                                                    ' With an empty name or short name, the loop is left
                                                    ' without writing anything. The checks after the
                                                    ' loop then report which field is empty.
                                                    If CourseName.Text = "" Or CourseBox.Text = "" Then Exit Do

                                                    ' The rewrite uses this field layout: 0 holds the
                                                    ' code, 1 the name and 2 the short name. Fields 3–6
                                                    ' hold the four weekly totals, and 7–13, 14–20,
                                                    ' 21–27 and 28–34 hold the seven day values of each
                                                    ' group, in the same order as the validation above.
                                                    ' Fields 36–39 hold the four extra fields, while 35,
                                                    ' 40 and 41 keep the values that were read.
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
                                                    ScheduleData.CodeList.Names(36) = Val(ExtraValue1.Text)
                                                    ScheduleData.CodeList.Names(37) = Val(ElectiveHours.Text)
                                                    ScheduleData.CodeList.Names(38) = Val(ActivityHours.Text)
                                                    ScheduleData.CodeList.Names(39) = Val(ExtraValue4.Text)
                                                    ' Sets the flag that the candidate test reads from
                                                    ' Names(42) on later passes.
                                                    ScheduleData.CodeList.Names(42) = True
                                                    ' Writes to the same record number yd that was just
                                                    ' read, so the course is overwritten in place and
                                                    ' the record count does not change.
                                                    FilePut(1, ScheduleData.CodeList, yd)

                                                    ' The file is closed before OnSubjectCountChanged
                                                    ' runs, leaving file number 1 free. The method then
                                                    ' returns at once and skips the post-loop checks,
                                                    ' which apply only when nothing was written.
                                                    FileClose(1)
                                                    OnSubjectCountChanged()
                                                    FileClose(1)
                                                    Exit Sub
                                                End If
                                            End If
                                            ' When the record does not match, the loop moves to
                                            ' the next record number. Reaching EOF without a match
                                            ' ends the loop with nothing written.
                                            yd = yd + 1
                                        Loop
                                        ' Reached when no record matched or the loop was left
                                        ' early. The checks that follow only explain why nothing
                                        ' was saved and do not touch the file.
                                        FileClose(1)
                                        If CourseName.Text = "" Then
                                            MsgBox("Ders adı girilmedi'")
                                            Exit Sub
                                        End If
                                        If mekan = True Then
                                            MsgBox("Bu ders zaten kayıtlı!")
                                            CourseName.SelectionStart = 0
                                            CourseName.SelectionLength = Len(CourseName.Text)
                                            CourseName.Focus()
                                            Exit Sub
                                        End If
                                        If CourseBox.Text = "" Then
                                            MsgBox("Ders için kısa bir ad giriniz!")
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Shown when the list has no items, so no record is searched.
                        MsgBox("Kayıtlı Ders bulunmamaktadır!")
                    End If
                Else
                    ' Shown when no row is selected or the selected row lacks the name subitem.
                    MsgBox("Ders seciniz.")
                End If
            Else
                ' Shown while DistributionStatus equals one of the two blocked texts.
                MsgBox(ScheduleData.MessageTexts(4))
            End If
        Else
            ' Shown when no schedule data is loaded; none of the other steps run.
            MsgBox(ScheduleData.MessageTexts(0))
        End If
    End Sub
End Class
