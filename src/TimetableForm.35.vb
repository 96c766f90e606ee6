Partial Class TimetableForm
    Inherits System.Windows.Forms.Form


    Private Sub DeleteAllCourses(a As Object, b As EventArgs) Handles DeleteCoursesButton.Click
        If IsLoaded Then
            If Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information)
            Else
                If CurrentSemester <> "Hazırlanılıyor..." And CurrentSemester <> "Dağıtılıyor..." Then
                    If Plan.CourseCount > 0 Then
                        Dim secim As Integer
                        secim = MsgBox("Kayıtlı bütün dersleri silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)
                        If secim = 6 Then
                            If IsPrinting Then
                                If MsgBox(SlotLabels(3), MsgBoxStyle.OkCancel) = 2 Then
                                    Exit Sub
                                Else
                                    Plan.IsDistributed = False
                                    CancelDeployment(0, "", False, False)
                                End If
                            End If
                            FileOpen(1, FilePath, OpenMode.Random, , , 5000)
                            Dim kayitno As Short
                            kayitno = 1
                            Do Until EOF(1) = True
                                FileGet(1, box, kayitno)
                                If box.Names(41) = "Ders" And box.Names(42) = "True" Then
                                    box.Names(0) = CourseName.Text
                                    box.Names(1) = CourseBox.Text
                                    box.Names(2) = CourseCode.Text
                                    box.Names(2) = Val(ClassWeeklyHoursCombo.Text)
                                    box.Names(3) = Val(ClassCountComboBox.Text)
                                    box.Names(4) = Val(ClassComboBox2.Text)
                                    box.Names(5) = Val(ClassCombo.Text)
                                    box.Names(6) = Val(ClassPeriodCombos(0).Text)
                                    box.Names(7) = Val(ClassPeriodCombos(1).Text)
                                    box.Names(8) = Val(ClassPeriodCombos(2).Text)
                                    box.Names(9) = Val(ClassPeriodCombos(3).Text)
                                    box.Names(10) = Val(ClassPeriodCombos(4).Text)
                                    box.Names(11) = Val(ClassPeriodCombos(5).Text)
                                    box.Names(12) = Val(ClassPeriodCombos(6).Text)
                                    box.Names(13) = Val(ClassPeriodCombos(0).Text)
                                    box.Names(14) = Val(ClassPeriodCombos(1).Text)
                                    box.Names(15) = Val(ClassPeriodCombos(2).Text)
                                    box.Names(16) = Val(ClassPeriodCombos(3).Text)
                                    box.Names(17) = Val(ClassPeriodCombos(4).Text)
                                    box.Names(18) = Val(ClassPeriodCombos(5).Text)
                                    box.Names(19) = Val(ClassPeriodCombos(6).Text)
                                    box.Names(20) = Val(ClassPeriodCombos(0).Text)
                                    box.Names(21) = Val(ClassPeriodCombos(1).Text)
                                    box.Names(22) = Val(ClassPeriodCombos(2).Text)
                                    box.Names(23) = Val(ClassPeriodCombos(3).Text)
                                    box.Names(24) = Val(ClassPeriodCombos(4).Text)
                                    box.Names(25) = Val(ClassPeriodCombos(5).Text)
                                    box.Names(26) = Val(ClassPeriodCombos(6).Text)
                                    box.Names(27) = Val(ClassPeriodCombos(0).Text)
                                    box.Names(28) = Val(ClassPeriodCombos(1).Text)
                                    box.Names(29) = Val(ClassPeriodCombos(2).Text)
                                    box.Names(30) = Val(ClassPeriodCombos(3).Text)
                                    box.Names(31) = Val(ClassPeriodCombos(4).Text)
                                    box.Names(32) = Val(ClassPeriodCombos(5).Text)
                                    box.Names(33) = Val(ClassPeriodCombos(6).Text)
                                    box.Names(35) = Val(ExtraValue1.Text)
                                    box.Names(36) = Val(ElectiveHours.Text)
                                    box.Names(37) = Val(ActivityHours.Text)
                                    box.Names(38) = Val(ExtraValue4.Text)
                                    box.Names(42) = "False"
                                    FilePut(1, box, kayitno)
                                    box.Names(0) = Plan.TeacherCount
                                    box.Names(1) = 0
                                    box.Names(2) = Plan.BranchCount
                                    box.Names(3) = Plan.AssignmentCount
                                    box.Names(41) = "Sayılar"
                                    box.Names(42) = True
                                    FilePut(1, box, 1)
                                End If
                                kayitno += 1
                            Loop
                            FileClose(1)
                            OnSubjectCountChanged()
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBox("Kayıtlı Ders bulunmamaktadır!")
                    End If
                Else
                    MsgBox(SlotLabels(4))
                End If
            End If
        Else
            MsgBox(SlotLabels(0))
        End If

    End Sub

    Private Sub DeleteAllBranches(a As Object, b As EventArgs) Handles DeleteBranchesButton.Click
        If IsLoaded Then
            If Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information)
            Else
                If CurrentSemester <> "Hazırlanılıyor..." And CurrentSemester <> "Dağıtılıyor..." Then
                    If BranchListView.Items.Count <> 0 Then
                        Dim secim As Short
                        secim = MsgBox(" Kayıtlı bütün şubeleri silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)
                        If secim = 6 Then
                            If IsPrinting Then
                                If MsgBox(SlotLabels(3), MsgBoxStyle.OkCancel) = 2 Then
                                    Exit Sub
                                Else
                                    Plan.IsDistributed = False
                                    CancelDeployment(0, "", False, False)
                                End If
                            End If
                            FileOpen(1, FilePath, OpenMode.Random, , , 5000)
                            Dim kayitno As Integer
                            kayitno = 1
                            Do Until EOF(1) = True
                                FileGet(1, box, kayitno)
                                If box.Names(41) = "Şube" And box.Names(42) = "True" Then
                                    box.Names(0) = BranchCodeBox.Text
                                    box.Names(1) = BranchNameBox.Text
                                    box.Names(2) = BranchComboBox.SelectedItem
                                    box.Names(42) = False
                                    FilePut(1, box, kayitno)
                                End If
                                kayitno += 1
                            Loop
                            box.Names(0) = Plan.TeacherCount
                            box.Names(1) = Plan.CourseCount
                            box.Names(2) = 0
                            box.Names(3) = Plan.AssignmentCount
                            box.Names(41) = "Sayılar"
                            box.Names(42) = True
                            FilePut(1, box, 1)
                            FileClose(1)
                            OnBranchCountChanged()
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBox("Kayıtlı Şube bulunmamaktadır.")
                    End If
                Else
                    MsgBox(SlotLabels(4))
                End If
            End If
        Else
            MsgBox(SlotLabels(0))
        End If

    End Sub

    Private Sub ShowCredentialFields(a As Object, b As EventArgs)
        CommenterNameBox.Text = ContactCache.Name
        CommenterSurnameBox.Text = ContactCache.Surname
    End Sub

    Private Sub OnHeaderPaintEmpty(a As Object, b As EventArgs)

    End Sub

    Private Sub OnSettingsShownEmpty(a As Object, b As EventArgs)

    End Sub

    Private Sub OnDeleteCoursesRequested(a As Object, b As EventArgs) Handles DeleteCoursesPasswordBox.TextChanged
        ValidatePassword()
    End Sub

    Private Sub OnDeleteBranchesRequested(a As Object, b As EventArgs) Handles DeleteBranchesPasswordBox.TextChanged
        ValidatePassword()
    End Sub

    Private Sub ShowAssignmentProgress(a As Object, b As EventArgs) Handles ProgressButton.Click
        MsgBox(ExportOptions1.Code & " öğretmenine, " & ExportOptions1.Name & " şubesine " & ExportOptions1.Credits & " saatlik " & ExportOptions1.Teacher & " dersi eklenirken...")
    End Sub

    Private Sub OnPanelPaintEmpty(a As Object, b As PaintEventArgs) Handles InfoPanel.Paint

    End Sub

    Private Sub OpenFirstVideo(a As Object, b As LinkLabelLinkClickedEventArgs) Handles FirstVideoLink.LinkClicked
        FirstVideoLink.LinkVisited = True
        System.Diagnostics.Process.Start("https://www.youtube.com/watch?v=jSVRtqdfW-g")
    End Sub

    Private Sub OpenSecondVideo(a As Object, b As LinkLabelLinkClickedEventArgs) Handles ContactLink.LinkClicked
        ContactLink.LinkVisited = True
        System.Diagnostics.Process.Start("https://www.youtube.com/watch?v=nsV3fu9xWrI")
    End Sub

    Private Sub OnTimerTickEmpty(a As Object, b As EventArgs) Handles Me.ImeModeChanged
    End Sub

    Private Sub OnCheckedChangedEmpty(a As Object, b As EventArgs)

    End Sub

    Private Sub LoadSelectedAssignment(a As Object, b As EventArgs) Handles AssignmentList2.ItemActivate
        If AssignmentList2.SelectedItems(0).Text <> "" And AssignmentList2.SelectedItems(0).Text <> "Toplam" Then
            Dim x As Integer
            Dim sayaç As Short
            Dim seciliçöküntüsiralı As Short
            seciliçöküntüsiralı = AssignmentList2.SelectedItems(0).Index
            CourseCode.Text = DayGroups(seciliçöküntüsiralı).Code
            CourseName.Text = DayGroups(seciliçöküntüsiralı).Name
            CourseBox.Text = DayGroups(seciliçöküntüsiralı).Abbreviation
            ClassWeeklyHoursCombo.SelectedIndex = DayGroups(seciliçöküntüsiralı).Levels(0)
            ClassCountComboBox.SelectedIndex = DayGroups(seciliçöküntüsiralı).Levels(1)
            ClassComboBox2.SelectedIndex = DayGroups(seciliçöküntüsiralı).Levels(2)
            ClassCombo.SelectedIndex = DayGroups(seciliçöküntüsiralı).Levels(3)
            For x = 0 To 6
                ClassPeriodCombos(x).Items.Clear()
                For sayaç = 0 To DayGroups(seciliçöküntüsiralı).Slots(0).Counts(x)
                    ClassPeriodCombos(x).Items.Add(CStr(sayaç))
                Next
                CategorySelectors(x).Items.Clear()
                For sayaç = 0 To DayGroups(seciliçöküntüsiralı).Slots(1).Counts(x)
                    CategorySelectors(x).Items.Add(CStr(sayaç))
                Next
                Grade3Days(x).Items.Clear()
                For sayaç = 0 To DayGroups(seciliçöküntüsiralı).Slots(2).Counts(x)
                    Grade3Days(x).Items.Add(CStr(sayaç))
                Next
                Grade4Days(x).Items.Clear()
                For sayaç = 0 To DayGroups(seciliçöküntüsiralı).Slots(3).Counts(x)
                    Grade4Days(x).Items.Add(CStr(sayaç))
                Next
                SelectMatchingItem(ClassPeriodCombos(x), DayGroups(seciliçöküntüsiralı).Slots(0).Counts(x))
                SelectMatchingItem(CategorySelectors(x), DayGroups(seciliçöküntüsiralı).Slots(1).Counts(x))
                SelectMatchingItem(Grade3Days(x), DayGroups(seciliçöküntüsiralı).Slots(2).Counts(x))
                SelectMatchingItem(Grade4Days(x), DayGroups(seciliçöküntüsiralı).Slots(3).Counts(x))
            Next
            ExtraValue1.Text = DayGroups(seciliçöküntüsiralı).Hours(0)
            ElectiveHours.Text = DayGroups(seciliçöküntüsiralı).Hours(1)
            ActivityHours.Text = DayGroups(seciliçöküntüsiralı).Hours(2)
            ExtraValue4.Text = DayGroups(seciliçöküntüsiralı).Hours(3)
            If DayGroups(seciliçöküntüsiralı).Hours(0) = 0 Then ClassScheduleSummaryBox.Text = "0"
            If DayGroups(seciliçöküntüsiralı).Hours(1) = 0 Then Group1SummaryBox.Text = "0"
            If DayGroups(seciliçöküntüsiralı).Hours(2) = 0 Then Group2SummaryBox.Text = "0"
            If DayGroups(seciliçöküntüsiralı).Hours(3) = 0 Then CodeTextBox2.Text = "0"
        End If
    End Sub

    Private Sub OnValidatedEmpty(a As Object, b As EventArgs) Handles MainTabControl.Click

    End Sub

    Private Sub OnLeaveEmpty(a As Object, b As EventArgs) Handles MainTabControl.Enter

    End Sub

    Private Sub OnTabSelectingEmpty(a As Object, b As TabControlCancelEventArgs) Handles MainTabControl.Selecting

    End Sub

    Private Sub OnTabSelectedEmpty(a As Object, b As TabControlEventArgs) Handles MainTabControl.Selected

    End Sub

    Private Sub OnResizeEmpty(a As Object, b As EventArgs) Handles MainTabControl.GotFocus

    End Sub

    Private Sub OnActivatedEmpty(a As Object, b As EventArgs)

    End Sub

    Private Sub OnDeactivateEmpty(a As Object, b As EventArgs) Handles BranchListView.SelectedIndexChanged

    End Sub

    Private Sub SetOkButtonAsAccept(a As Object, b As EventArgs) Handles StartTabPage.Enter
        Me.AcceptButton = Me.StartButton
    End Sub

    Private Sub OnLoadEmpty(a As Object, b As EventArgs) Handles OverviewTabPage.Enter

    End Sub

    Private Sub SetCancelButtonAsAccept(a As Object, b As EventArgs) Handles CancelTabPage.Enter
        Me.AcceptButton = Me.CancelButton2
    End Sub

    Private Sub SetSaveButtonAsAccept(a As Object, b As EventArgs) Handles ExportTabPage.Enter
        Me.AcceptButton = Me.ExportButton
    End Sub

    Private Sub ShowNotSelectedStatus(a As Object, b As EventArgs) Handles InputTextBox9.TextChanged
        InputTextBox9.Text = SlotLabels(6)
    End Sub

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
