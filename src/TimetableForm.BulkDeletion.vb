Partial Class TimetableForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Deletes every course by clearing the active flag of each course record. It first checks that
    ''' the form is loaded, that no assignment exists, that no distribution is being prepared or
    ''' run, and that the user confirms. Assignments point at courses through Courses(...Row), so
    ''' the message at 573 blocks the deletion while any assignment remains.
    ''' </summary>
    Private Sub DeleteAllCourses(a As Object, b As EventArgs) Handles DeleteCoursesButton.Click
        If IsLoaded Then
            If Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information)
            Else
                ' These are the two status texts used while a distribution is in progress;
                ' StartDistribution sets the second one. While either is showing, nothing is
                ' deleted and MessageTexts(4) is shown instead.
                If DistributionStatus <> "Hazırlanılıyor..." And DistributionStatus <> "Dağıtılıyor..." Then
                    If Plan.CourseCount > 0 Then
                        Dim secim As Integer
                        secim = MsgBox("Kayıtlı bütün dersleri silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)
                        ' 6 is the Yes result of a YesNo message box. No answers the question, and
                        ' any other result leaves through the Else branch without opening the
                        ' file.
                        If secim = 6 Then
                            ' When a distribution exists, result 2 (Cancel) aborts before the file
                            ' is touched. Any other answer clears HasSavedDistribution and cancels
                            ' the deployment first, so no distribution is left pointing at deleted
                            ' courses.
                            If IsDistributed Then
                                If MsgBox(MessageTexts(3), MsgBoxStyle.OkCancel) = 2 Then
                                    Exit Sub
                                Else
                                    Plan.HasSavedDistribution = False
                                    CancelDeployment(0, "", False, False)
                                End If
                            End If
                            ' The file uses the same 5000-byte random-access records as
                            ' LoadRecords: Names(41) holds the record type and Names(42) the
                            ' active flag.
                            FileOpen(1, FilePath, OpenMode.Random, , , 5000)
                            Dim kayitno As Short
                            kayitno = 1
                            Do Until EOF(1) = True
                                FileGet(1, CodeList, kayitno)
                                ' Only active course records are rewritten. Before a record is
                                ' flagged inactive, the course fields currently in the editor
                                ' controls are copied over it, so the stored fields no longer hold
                                ' that course's own values.
                                If CodeList.Names(41) = "Ders" And CodeList.Names(42) = "True" Then
                                    CodeList.Names(0) = CourseName.Text
                                    CodeList.Names(1) = CourseBox.Text
                                    CodeList.Names(2) = CourseCode.Text
                                    CodeList.Names(2) = Val(ClassWeeklyHoursCombo.Text)
                                    CodeList.Names(3) = Val(ClassCountComboBox.Text)
                                    CodeList.Names(4) = Val(ClassComboBox2.Text)
                                    CodeList.Names(5) = Val(ClassCombo.Text)
                                    CodeList.Names(6) = Val(ClassPeriodCombos(0).Text)
                                    CodeList.Names(7) = Val(ClassPeriodCombos(1).Text)
                                    CodeList.Names(8) = Val(ClassPeriodCombos(2).Text)
                                    CodeList.Names(9) = Val(ClassPeriodCombos(3).Text)
                                    CodeList.Names(10) = Val(ClassPeriodCombos(4).Text)
                                    CodeList.Names(11) = Val(ClassPeriodCombos(5).Text)
                                    CodeList.Names(12) = Val(ClassPeriodCombos(6).Text)
                                    CodeList.Names(13) = Val(ClassPeriodCombos(0).Text)
                                    CodeList.Names(14) = Val(ClassPeriodCombos(1).Text)
                                    CodeList.Names(15) = Val(ClassPeriodCombos(2).Text)
                                    CodeList.Names(16) = Val(ClassPeriodCombos(3).Text)
                                    CodeList.Names(17) = Val(ClassPeriodCombos(4).Text)
                                    CodeList.Names(18) = Val(ClassPeriodCombos(5).Text)
                                    CodeList.Names(19) = Val(ClassPeriodCombos(6).Text)
                                    CodeList.Names(20) = Val(ClassPeriodCombos(0).Text)
                                    CodeList.Names(21) = Val(ClassPeriodCombos(1).Text)
                                    CodeList.Names(22) = Val(ClassPeriodCombos(2).Text)
                                    CodeList.Names(23) = Val(ClassPeriodCombos(3).Text)
                                    CodeList.Names(24) = Val(ClassPeriodCombos(4).Text)
                                    CodeList.Names(25) = Val(ClassPeriodCombos(5).Text)
                                    CodeList.Names(26) = Val(ClassPeriodCombos(6).Text)
                                    CodeList.Names(27) = Val(ClassPeriodCombos(0).Text)
                                    CodeList.Names(28) = Val(ClassPeriodCombos(1).Text)
                                    CodeList.Names(29) = Val(ClassPeriodCombos(2).Text)
                                    CodeList.Names(30) = Val(ClassPeriodCombos(3).Text)
                                    CodeList.Names(31) = Val(ClassPeriodCombos(4).Text)
                                    CodeList.Names(32) = Val(ClassPeriodCombos(5).Text)
                                    CodeList.Names(33) = Val(ClassPeriodCombos(6).Text)
                                    CodeList.Names(35) = Val(ExtraValue1.Text)
                                    CodeList.Names(36) = Val(ElectiveHours.Text)
                                    CodeList.Names(37) = Val(ActivityHours.Text)
                                    CodeList.Names(38) = Val(ExtraValue4.Text)
                                    ' This is the actual deletion. Every reader shown here,
                                    ' whether loading, updating or searching, skips a record
                                    ' unless Names(42) is exactly "True".
                                    CodeList.Names(42) = "False"
                                    FilePut(1, CodeList, kayitno)
                                    ' CodeList is reused as the count record 1: teacher count,
                                    ' course count 0, section count, assignment count. This block
                                    ' sits inside the If, so record 1 is rewritten once for each
                                    ' active course found, and not at all when none is found.
                                    CodeList.Names(0) = Plan.TeacherCount
                                    CodeList.Names(1) = 0
                                    CodeList.Names(2) = Plan.BranchCount
                                    CodeList.Names(3) = Plan.AssignmentCount
                                    CodeList.Names(41) = "Sayılar"
                                    CodeList.Names(42) = True
                                    FilePut(1, CodeList, 1)
                                End If
                                kayitno += 1
                            Loop
                            FileClose(1)
                            ' The file is closed before OnSubjectCountChanged runs, which frees
                            ' file number 1 again.
                            OnSubjectCountChanged()
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBox("Kayıtlı Ders bulunmamaktadır!")
                    End If
                Else
                    MsgBox(MessageTexts(4))
                End If
            End If
        Else
            MsgBox(MessageTexts(0))
        End If

    End Sub

    ''' <summary>
    ''' Deletes every section, using the same guards and confirmation as DeleteAllCourses. Each
    ''' active section record gets the current section editor values and is then marked inactive.
    ''' After the loop, record 1 is written once with a section count of 0.
    ''' </summary>
    Private Sub DeleteAllBranches(a As Object, b As EventArgs) Handles DeleteBranchesButton.Click
        If IsLoaded Then
            If Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information)
            Else
                If DistributionStatus <> "Hazırlanılıyor..." And DistributionStatus <> "Dağıtılıyor..." Then
                    ' The emptiness test counts rows in BranchListView. LoadRecords adds one row
                    ' there per active section record, not one per Plan.BranchCount.
                    If BranchListView.Items.Count <> 0 Then
                        Dim secim As Short
                        secim = MsgBox(" Kayıtlı bütün şubeleri silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)
                        If secim = 6 Then
                            If IsDistributed Then
                                If MsgBox(MessageTexts(3), MsgBoxStyle.OkCancel) = 2 Then
                                    Exit Sub
                                Else
                                    Plan.HasSavedDistribution = False
                                    CancelDeployment(0, "", False, False)
                                End If
                            End If
                            FileOpen(1, FilePath, OpenMode.Random, , , 5000)
                            Dim kayitno As Integer
                            kayitno = 1
                            Do Until EOF(1) = True
                                FileGet(1, CodeList, kayitno)
                                If CodeList.Names(41) = "Şube" And CodeList.Names(42) = "True" Then
                                    CodeList.Names(0) = BranchCodeBox.Text
                                    CodeList.Names(1) = BranchNameBox.Text
                                    CodeList.Names(2) = BranchComboBox.SelectedItem
                                    ' A Boolean stored in a string field is written as "False".
                                    ' Because that differs from "True", LoadRecords and the search
                                    ' loops skip this record from now on.
                                    CodeList.Names(42) = False
                                    FilePut(1, CodeList, kayitno)
                                End If
                                kayitno += 1
                            Loop
                            ' This runs after the loop, so record 1 is rewritten even if no
                            ' section record was active. The 0 in Names(2) is what LoadRecords
                            ' reads as BranchCount, and it then sizes no Branches array. CodeList
                            ' still holds the other fields of the last record read, because only
                            ' fields 0 to 3, 41 and 42 are reset.
                            CodeList.Names(0) = Plan.TeacherCount
                            CodeList.Names(1) = Plan.CourseCount
                            CodeList.Names(2) = 0
                            CodeList.Names(3) = Plan.AssignmentCount
                            CodeList.Names(41) = "Sayılar"
                            ' True becomes "True", the active spelling that the readers compare
                            ' against.
                            CodeList.Names(42) = True
                            FilePut(1, CodeList, 1)
                            FileClose(1)
                            OnBranchCountChanged()
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBox("Kayıtlı Şube bulunmamaktadır.")
                    End If
                Else
                    MsgBox(MessageTexts(4))
                End If
            End If
        Else
            MsgBox(MessageTexts(0))
        End If

    End Sub

    ''' <summary>
    ''' Fills the commenter name and surname boxes from the Name and Term fields of ContactCache.
    ''' </summary>
    Private Sub ShowCredentialFields(a As Object, b As EventArgs)
        CommenterNameBox.Text = ContactCache.Name
        CommenterSurnameBox.Text = ContactCache.Term
    End Sub

    Private Sub OnHeaderPaintEmpty(a As Object, b As EventArgs)

    End Sub

    Private Sub OnSettingsShownEmpty(a As Object, b As EventArgs)

    End Sub

    ''' <summary>
    ''' The new password box and the repeat box both call ValidatePassword, so the check runs again
    ''' whichever one is edited.
    ''' </summary>
    Private Sub OnNewPasswordChanged(a As Object, b As EventArgs) Handles NameTextBox2.TextChanged
        ValidatePassword()
    End Sub

    Private Sub OnPasswordRepeatChanged(a As Object, b As EventArgs) Handles CodeTextBox.TextChanged
        ValidatePassword()
    End Sub

    ''' <summary>
    ''' The message puts Code in the teacher position, Name in the section position, Credits as the
    ''' hour count and Teacher as the lesson name, following the Turkish wording around them.
    ''' </summary>
    Private Sub ShowAssignmentProgress(a As Object, b As EventArgs) Handles ProgressButton.Click
        MsgBox(BlockingLessonInfo.Code & " öğretmenine, " & BlockingLessonInfo.Name & " şubesine " & BlockingLessonInfo.Credits & " saatlik " & BlockingLessonInfo.Teacher & " dersi eklenirken...")
    End Sub

    Private Sub OnPanelPaintEmpty(a As Object, b As PaintEventArgs) Handles InfoPanel.Paint

    End Sub

    ''' <summary>
    ''' The link is marked visited before the browser is started, so it stays marked even if
    ''' starting fails.
    ''' </summary>
    Private Sub OpenFirstVideo(a As Object, b As LinkLabelLinkClickedEventArgs) Handles FirstVideoLink.LinkClicked
        FirstVideoLink.LinkVisited = True
        ' Process.Start raises Win32Exception when no program can open the address. Only that
        ' exception is caught, and the address is then shown in a message box.
        Try
            System.Diagnostics.Process.Start("https://www.youtube.com/watch?v=jSVRtqdfW-g")
        Catch ex As System.ComponentModel.Win32Exception
            ' No program opens web addresses on this computer: the address is shown instead.
            MsgBox("Tarayıcı açılamadı. Adres: https://www.youtube.com/watch?v=jSVRtqdfW-g")
        End Try
    End Sub

    Private Sub OpenSecondVideo(a As Object, b As LinkLabelLinkClickedEventArgs) Handles ContactLink.LinkClicked
        ' This follows the same pattern as OpenFirstVideo: the link is marked visited, and the
        ' address is shown if it cannot be opened.
        ContactLink.LinkVisited = True
        Try
            System.Diagnostics.Process.Start("https://www.youtube.com/watch?v=nsV3fu9xWrI")
        Catch ex As System.ComponentModel.Win32Exception
            ' No program opens web addresses on this computer: the address is shown instead.
            MsgBox("Tarayıcı açılamadı. Adres: https://www.youtube.com/watch?v=nsV3fu9xWrI")
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this empty handler is attached to the form's ImeModeChanged event.
    ''' </summary>
    Private Sub OnTimerTickEmpty(a As Object, b As EventArgs) Handles Me.ImeModeChanged
    End Sub

    Private Sub OnCheckedChangedEmpty(a As Object, b As EventArgs)

    End Sub

    ''' <summary>
    ''' Loads the activated course into the course editor. The row's Index is used directly as the
    ''' Courses index, so the rows of AssignmentList2 must follow Courses order. Rows with blank
    ''' text or with "Toplam" are ignored.
    ''' </summary>
    Private Sub LoadSelectedAssignment(a As Object, b As EventArgs) Handles AssignmentList2.ItemActivate
        If AssignmentList2.SelectedItems(0).Text <> "" And AssignmentList2.SelectedItems(0).Text <> "Toplam" Then
            Dim x As Integer
            Dim sayaç As Short
            Dim seciliçöküntüsiralı As Short
            seciliçöküntüsiralı = AssignmentList2.SelectedItems(0).Index
            CourseCode.Text = Courses(seciliçöküntüsiralı).Title
            CourseName.Text = Courses(seciliçöküntüsiralı).Subject
            CourseBox.Text = Courses(seciliçöküntüsiralı).Teacher
            ' The Starts values are used as item positions, so item n of each of these combos must
            ' stand for the number n.
            ClassWeeklyHoursCombo.SelectedIndex = Courses(seciliçöküntüsiralı).Starts(0)
            ClassCountComboBox.SelectedIndex = Courses(seciliçöküntüsiralı).Starts(1)
            ClassComboBox2.SelectedIndex = Courses(seciliçöküntüsiralı).Starts(2)
            ClassCombo.SelectedIndex = Courses(seciliçöküntüsiralı).Starts(3)
            ' For each of the 7 positions, every combo list is rebuilt from 0 up to that course's
            ' own flag for the matching Days entry. Days(0) to Days(3) feed ClassPeriodCombos,
            ' CategorySelectors, Grade3Days and Grade4Days. For example, a flag of 3 gives the
            ' items "0", "1", "2", "3", so the current value is always the largest choice offered.
            For x = 0 To 6
                ClassPeriodCombos(x).Items.Clear()
                For sayaç = 0 To Courses(seciliçöküntüsiralı).Days(0).Flags(x)
                    ClassPeriodCombos(x).Items.Add(CStr(sayaç))
                Next
                CategorySelectors(x).Items.Clear()
                For sayaç = 0 To Courses(seciliçöküntüsiralı).Days(1).Flags(x)
                    CategorySelectors(x).Items.Add(CStr(sayaç))
                Next
                Grade3Days(x).Items.Clear()
                For sayaç = 0 To Courses(seciliçöküntüsiralı).Days(2).Flags(x)
                    Grade3Days(x).Items.Add(CStr(sayaç))
                Next
                Grade4Days(x).Items.Clear()
                For sayaç = 0 To Courses(seciliçöküntüsiralı).Days(3).Flags(x)
                    Grade4Days(x).Items.Add(CStr(sayaç))
                Next
                ' SelectMatchingItem is called only after all four lists are rebuilt, because it
                ' picks from the new items.
                SelectMatchingItem(ClassPeriodCombos(x), Courses(seciliçöküntüsiralı).Days(0).Flags(x))
                SelectMatchingItem(CategorySelectors(x), Courses(seciliçöküntüsiralı).Days(1).Flags(x))
                SelectMatchingItem(Grade3Days(x), Courses(seciliçöküntüsiralı).Days(2).Flags(x))
                SelectMatchingItem(Grade4Days(x), Courses(seciliçöküntüsiralı).Days(3).Flags(x))
            Next
            ExtraValue1.Text = Courses(seciliçöküntüsiralı).Ends(0)
            ElectiveHours.Text = Courses(seciliçöküntüsiralı).Ends(1)
            ActivityHours.Text = Courses(seciliçöküntüsiralı).Ends(2)
            ExtraValue4.Text = Courses(seciliçöküntüsiralı).Ends(3)
            ' A zero Ends value also resets the matching summary box to "0". A nonzero value
            ' leaves that box as it was.
            If Courses(seciliçöküntüsiralı).Ends(0) = 0 Then ClassScheduleSummaryBox.Text = "0"
            If Courses(seciliçöküntüsiralı).Ends(1) = 0 Then Group1SummaryBox.Text = "0"
            If Courses(seciliçöküntüsiralı).Ends(2) = 0 Then Group2SummaryBox.Text = "0"
            If Courses(seciliçöküntüsiralı).Ends(3) = 0 Then CodeTextBox2.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Several MainTabs events (Click, Enter, Selecting, Selected, GotFocus) are wired to empty
    ''' methods whose names name other events.
    ''' </summary>
    Private Sub OnValidatedEmpty(a As Object, b As EventArgs) Handles MainTabs.Click

    End Sub

    Private Sub OnLeaveEmpty(a As Object, b As EventArgs) Handles MainTabs.Enter

    End Sub

    Private Sub OnTabSelectingEmpty(a As Object, b As TabControlCancelEventArgs) Handles MainTabs.Selecting

    End Sub

    Private Sub OnTabSelectedEmpty(a As Object, b As TabControlEventArgs) Handles MainTabs.Selected

    End Sub

    Private Sub OnResizeEmpty(a As Object, b As EventArgs) Handles MainTabs.GotFocus

    End Sub

    Private Sub OnActivatedEmpty(a As Object, b As EventArgs)

    End Sub

    ''' <summary>
    ''' Despite its name, this empty handler is attached to BranchListView.SelectedIndexChanged.
    ''' </summary>
    Private Sub OnDeactivateEmpty(a As Object, b As EventArgs) Handles BranchListView.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Entering a tab changes which button the Enter key presses: StartButton on the twelfth tab,
    ''' CancelButton2 on the eleventh and ExportButton on the tenth.
    ''' </summary>
    Private Sub SetOkButtonAsAccept(a As Object, b As EventArgs) Handles TwelfthTab.Enter
        Me.AcceptButton = Me.StartButton
    End Sub

    Private Sub OnLoadEmpty(a As Object, b As EventArgs) Handles FirstTab.Enter

    End Sub

    Private Sub SetCancelButtonAsAccept(a As Object, b As EventArgs) Handles EleventhTab.Enter
        Me.AcceptButton = Me.CancelButton2
    End Sub

    Private Sub SetSaveButtonAsAccept(a As Object, b As EventArgs) Handles TenthTab.Enter
        Me.AcceptButton = Me.ExportButton
    End Sub

    Private Sub OpenExportDialog(a As Object, b As EventArgs) Handles ExportButton.Click
        My.Forms.form_export.ShowDialog()
    End Sub

    ''' <summary>
    ''' Any edit is replaced at once with MessageTexts(6), so typed text never stays in this box.
    ''' </summary>
    Private Sub ShowNotSelectedStatus(a As Object, b As EventArgs) Handles InputTextBox9.TextChanged
        InputTextBox9.Text = MessageTexts(6)
    End Sub

    ''' <summary>
    ''' Drops the characters / \ * ? [ and ] and keeps every other character in order. For example,
    ''' "5/A*" becomes "5A". alinan starts as Nothing, so an empty input returns Nothing rather than
    ''' an empty string.
    ''' </summary>
    Private Function StripPathWildcards(a As String) As String
        Dim sayac As Short
        Dim alinan As String
        For sayac = 0 To Len(a) - 1
            If a(sayac) = "/" Then
            ElseIf a(sayac) = "\" Then
            ElseIf a(sayac) = "*" Then
            ElseIf a(sayac) = "?" Then
            ElseIf a(sayac) = "[" Then
            ElseIf a(sayac) = "]" Then
            Else
                alinan = alinan + a(sayac)
            End If
        Next
        Return alinan
    End Function

    ''' <summary>
    ''' Replaces a space and each of / \ : * ? &lt; &gt; with "_" instead of dropping it, so the
    ''' length stays the same. For example, "Sınıf 5/A" becomes "Sınıf_5_A". Square brackets and any
    ''' other character are kept. As in StripPathWildcards, an empty input returns Nothing.
    ''' </summary>
    Private Function SanitizeFileName(a As String) As String
        Dim sayac As Short
        Dim alinan As String
        For sayac = 0 To Len(a) - 1
            If a(sayac) = " " Then
                alinan = alinan + "_"
            ElseIf a(sayac) = "/" Then
                alinan = alinan + "_"
            ElseIf a(sayac) = "\" Then
                alinan = alinan + "_"
            ElseIf a(sayac) = ":" Then
                alinan = alinan + "_"
            ElseIf a(sayac) = "*" Then
                alinan = alinan + "_"
            ElseIf a(sayac) = "?" Then
                alinan = alinan + "_"
            ElseIf a(sayac) = "<" Then
                alinan = alinan + "_"
            ElseIf a(sayac) = ">" Then
                alinan = alinan + "_"
            Else
                alinan = alinan + a(sayac)
            End If
        Next
        Return alinan
    End Function

End Class
