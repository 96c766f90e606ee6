' Fills the timetable form's detail panels from the shared ScheduleData when a row is activated in
' the branch, assignment or teacher list, and sends a user comment through the page loaded in
' CommentBrowser. Each handler takes the selected row's index as the index into the matching
' ScheduleData array, so each list must be filled in that array's order. Course hours for a branch
' are always looked up as Starts(Branch.Kind - Plan.Version). Two helpers turn a count of seconds
' into Turkish text or an hh:mm:ss string. A check flags the first branch given more course hours
' than it has active week slots.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds AssignmentListView for the activated branch. It adds one row for each course with a
    ''' positive hour count at that branch's level, showing a running number, the branch title, the
    ''' course subject, the hours and, if one is found, a teacher name.
    ''' </summary>
    Private Sub ShowClassDetails(sender As Object, e As EventArgs) Handles BranchListView.ItemActivate
        Dim i As Integer
        Dim k As Integer
        k = BranchListView.SelectedItems(0).Index
        BranchCodeBox.Text = (ScheduleData.Branches(k).Title)
        BranchNameBox.Text = (ScheduleData.Branches(k).Subject)
        ' The text looked up is the branch Kind followed by ". Sınıf", so BranchComboBox items
        ' must use that exact wording.
        SelectMatchingItem(BranchComboBox, ScheduleData.Branches(k).Kind & ". Sınıf")
        SelectMatchingItem(AreaBox, ScheduleData.Branches(k).Remark)
        AssignmentListView.Items.Clear()
        Dim ax As String
        ' say is both the row count and the index of the row just added, which is why Items(say)
        ' reaches the new row before say is incremented.
        Dim say = 0
        For i = 0 To ScheduleData.Plan.CourseCount - 1
            ' Example: with Kind 10 and Plan.Version 9, the course's hours are read from
            ' Starts(1); a course with 0 hours there is left out of the list.
            If (ScheduleData.Courses(i).Starts(ScheduleData.Branches(k).Kind - ScheduleData.Plan.Version)) > 0 Then
                AssignmentListView.Items.Add(say + 1)
                AssignmentListView.Items(say).SubItems.Add(ScheduleData.Branches(k).Title)
                AssignmentListView.Items(say).SubItems.Add(ScheduleData.Courses(i).Subject)
                AssignmentListView.Items(say).SubItems.Add(ScheduleData.Courses(i).Starts(ScheduleData.Branches(k).Kind - ScheduleData.Plan.Version))
                ' The teacher is the first assignment whose Room equals the course Subject and
                ' whose Hides flag is set for this branch; its Hours value indexes Teachers.
                For j = 0 To ScheduleData.Plan.AssignmentCount - 1
                    If ScheduleData.Assignments(j).Room = ScheduleData.Courses(i).Subject Then
                        If ScheduleData.Assignments(j).Hides(k) = True Then
                            ax = ScheduleData.Teachers(ScheduleData.Assignments(j).Hours).Subject
                            AssignmentListView.Items(say).SubItems.Add(ax)
                            ' Leaving the loop here keeps at most one teacher column per row; a
                            ' row with no match has no teacher sub-item at all.
                            Exit For
                        End If
                    End If
                Next j
                say = say + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the activated assignment into the editing controls: teacher and course combos, one
    ''' SlotList check per branch, the ComboBox2 value and a summary label for the teacher.
    ''' </summary>
    Private Sub ShowCourseDetails(sender As Object, e As EventArgs) Handles AssignmentList.ItemActivate
        Dim k As Short
        Dim asama As Integer
        k = AssignmentList.SelectedItems(0).Index
        ' AssignmentList rows are read in Assignments order, so the selected row index is the
        ' assignment index.
        SelectMatchingItem(ClassComboBox, ScheduleData.Teachers(ScheduleData.Assignments(k).Hours).Subject)
        SelectMatchingItem(CourseComboBox, ScheduleData.Courses(ScheduleData.Assignments(k).Row).Subject)
        If (ComboBox2.Items.Count <> 0) Then
            ComboBox2.SelectedIndex = 0
        End If
        Dim j As Integer
        ' SlotList must hold one item per branch, in Branches order, because Selected(j) maps
        ' directly onto SlotList.Items(j).
        For j = 0 To ScheduleData.Plan.BranchCount - 1
            If ScheduleData.Assignments(k).Hides(j) = True Then
                SlotList.Items(j).Checked = True
            Else
                SlotList.Items(j).Checked = False
            End If
        Next
        Dim i As Integer
        Dim hocanin_ders_sayisi As Integer
        For i = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(i).Room = Me.CourseComboBox.SelectedItem Then
                hocanin_ders_sayisi = hocanin_ders_sayisi + ScheduleData.Assignments(i).Column
            End If
        Next i
        Dim toplam_kapasite As Integer
        Dim a As Integer
        Dim b As Short
        For a = 0 To ScheduleData.Plan.CourseCount - 1
            For b = 0 To ScheduleData.Plan.BranchCount - 1
                If ScheduleData.Courses(a).Subject = Me.CourseComboBox.SelectedItem Then
                    toplam_kapasite = toplam_kapasite + ScheduleData.Courses(a).Starts(ScheduleData.Branches(b).Kind - ScheduleData.Plan.Version)
                End If
            Next b
        Next a
        ' ComboBox2 is refilled with 0 to 49 each time, so the count check below always passes and
        ' the assignment's Column must fall in that range to be selected.
        ComboBox2.Items.Clear()
        For i = 0 To 49
            ComboBox2.Items.Add(i)
        Next
        If ComboBox2.Items.Count <> 0 Then
            SelectMatchingItem(ComboBox2, ScheduleData.Assignments(AssignmentList.SelectedItems(0).Index).Column)
        End If
        Dim dz As Integer
        ' CountLessons receives the assignment's Hours value, which indexes Teachers, together
        ' with asama; its result dz is the hour total shown in the label.
        dz = CountLessons(ScheduleData.Assignments(AssignmentList.SelectedItems(0).Index).Hours, asama)
        ' The label joins the teacher name, asama, the hour total from CountLessons and the
        ' double-block count from CountDoubleBlocksOfTeacher for the same teacher.
        Label18.Text = ScheduleData.Teachers(ScheduleData.Assignments(AssignmentList.SelectedItems(0).Index).Hours).Subject & "'a  " & asama & "  dersten toplam  " & dz & " saat atandı. İkili ders öbek sayısı  " & CountDoubleBlocksOfTeacher(ScheduleData.Assignments(AssignmentList.SelectedItems(0).Index).Hours)
    End Sub

    Private Sub ShowTeacherDetails(sender As Object, e As EventArgs) Handles ResultsListView.ItemActivate
        ' ResultsListView rows are read in Teachers order, so the row index is the teacher index.
        FullNameBox.Text = (ScheduleData.Teachers(ResultsListView.SelectedItems(0).Index).Subject)
        ClassNameBox.Text = (ScheduleData.Teachers(ResultsListView.SelectedItems(0).Index).Teacher)
        AreaCombo.Text = (ScheduleData.Teachers(ResultsListView.SelectedItems(0).Index).Location)
        ' MaxCourseCombo selects the item that matches the teacher's Capacity.
        SelectMatchingItem(MaxCourseCombo, ScheduleData.Teachers(ResultsListView.SelectedItems(0).Index).Capacity)
    End Sub

    Private Sub SetCommentSubject(sender As Object, e As EventArgs) Handles CommenterTitleBox.TextChanged
        ' Any edit raises TextChanged and writes MessageTexts(2) back, so the box always shows
        ' that text.
        CommenterTitleBox.Text = ScheduleData.MessageTexts(2)
    End Sub

    Private Sub HandleUnusedClick(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Checks name, then surname, then comment text; the first empty box gets a message and focus,
    ''' and nothing is sent.
    ''' </summary>
    Private Sub SubmitComment(sender As Object, e As EventArgs) Handles SendCommentButton.Click
        If CommenterNameBox.Text <> "" Then
            If CommenterSurnameBox.Text <> "" Then
                If CommentTextBox.Text <> "" Then
                    Try
                        ' Writes into elements of the page already loaded in CommentBrowser by id.
                        ' If an id is missing, GetElementById returns Nothing, the assignment
                        ' throws, and the Catch branch reports the failure.
                        CommentBrowser.Document.GetElementById("TextBox1").InnerText = CommenterNameBox.Text
                        CommentBrowser.Document.GetElementById("TextBox2").InnerText = CommenterSurnameBox.Text
                        CommentBrowser.Document.GetElementById("TextBox3").InnerText = CommentTextBox.Text
                        CommentBrowser.Document.GetElementById("TextBox4").InnerText = ScheduleData.ContactCache.Note
                        ' The fifth field describes the plan as Subtitle, Footer and Header, with
                        ' Title in parentheses.
                        CommentBrowser.Document.GetElementById("TextBox5").InnerText = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
                        ' Clicking the page's Button1 performs the submission; the steps below run
                        ' only if every step above succeeded.
                        CommentBrowser.Document.GetElementById("Button1").InvokeMember("Click")
                        ' The inputs are cleared only on success, so after a failure the user can
                        ' retry without retyping.
                        CommenterNameBox.Text = ""
                        CommenterSurnameBox.Text = ""
                        CommentTextBox.Text = ""
                        MsgBox("Yorumunuz kaydedildi. Onaylandıktan sonra yayınlanacaktır.")
                    Catch ex As Exception
                        MsgBox("Görüşünüz bir sorun nedeniyle kaydedilemedi. Tekrar deneyiniz.")
                    End Try
                Else
                    MsgBox("Lütfen görüşünüzü yazınız.")
                    CommentTextBox.Focus()
                End If
            Else
                MsgBox("Lütfen soyadınızı yazınız.")
                CommenterSurnameBox.Focus()
            End If
        Else
            MsgBox("Lütfen adınızı yazınız.")
            CommenterNameBox.Focus()
        End If
    End Sub

    Private Sub OnResizeEvent(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnPaintEvent(sender As Object, e As EventArgs) Handles FilterComboBox.SelectedIndexChanged

    End Sub

    Private Sub OnLoadEvent(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnShownEvent(sender As Object, e As EventArgs) Handles FilterComboBox.TextChanged

    End Sub

    ''' <summary>
    ''' Closing the main window ends the program: the sign-in window stays open, hidden, behind it.
    ''' </summary>
    Private Sub OnClosingEvent(sender As Object, e As EventArgs) Handles MyBase.FormClosed
        End

    End Sub

    ''' <summary>
    ''' Splits a number of seconds into hours, minutes and seconds and leaves out any part that is
    ''' zero. Example: 3725 gives hours 1, minutes Int(125/60)=2, seconds 3725-3600-120=5, so the
    ''' text is "1 saat, 2 dakika, 5 saniye ". An input of 45 gives "45 saniye ".
    ''' </summary>
    Private Function FormatDuration(ByVal a As Integer) As String
        Dim saat, dakika, saniye As Short
        Dim kelime As String
        kelime = ""
        saat = Int(a / 3600)
        If a < 3600 Then
            saat = 0
            dakika = Int(a / 60)
        Else
            dakika = Int((a - (saat * 3600)) / 60)
        End If
        If a < 60 Then
            dakika = 0
            saniye = a
        Else
            If saat > 0 Then
                saniye = a - (saat * 3600) - (dakika * 60)
            Else
                saniye = a - (dakika * 60)
            End If
        End If
        If saat > 0 Then
            kelime = saat & " saat, "
        End If
        If dakika > 0 Then
            kelime = kelime & dakika & " dakika, "
        End If
        ' Since every part is skipped when zero, an input of 0 returns an empty string.
        If saniye <> 0 Then
            kelime = kelime & saniye & " saniye "
        End If
        Return kelime
    End Function

    ''' <summary>
    ''' Splits the seconds the same way as FormatDuration but always returns all three parts
    ''' zero-padded, so 3725 becomes "01:02:05" and 0 becomes "00:00:00".
    ''' </summary>
    Private Function FormatClock(ByVal a As Integer) As String
        Dim saat, dakika, saniye As Short
        Dim kelime As String
        kelime = ""
        saat = Int(a / 3600)
        If a < 3600 Then
            saat = 0
            dakika = Int(a / 60)
        Else
            dakika = Int((a - (saat * 3600)) / 60)
        End If
        If a < 60 Then
            dakika = 0
            saniye = a
        Else
            If saat > 0 Then
                saniye = a - (saat * 3600) - (dakika * 60)
            Else
                saniye = a - (dakika * 60)
            End If
        End If
        Dim ad1, ad3, ad5 As String
        ' Str puts a leading space before non-negative numbers; LTrim removes it before the zero
        ' padding is added.
        ad1 = LTrim(Str(saat))
        ad3 = LTrim(Str(dakika))
        ad5 = LTrim(Str(saniye))
        If saat < 10 Then
            ad1 = "0" & LTrim(Str(saat))
        End If
        If dakika < 10 Then
            ad3 = "0" & LTrim(Str(dakika))
        End If
        If saniye < 10 Then
            ad5 = "0" & LTrim(Str(saniye))
        End If
        kelime = ad1 & ":" & ad3 & ":" & ad5
        Return kelime
    End Function

    Private Sub RetryCounterIncrement()
        Try
            ScheduleData.LastTickCount = ScheduleData.LastTickCount + 1
            Call RunAndExit()
        Catch ex As Exception
            MsgBox("123")
        End Try
    End Sub

    Private Sub RunAndExit()
        Try
            ScheduleData.LastTickCount = ScheduleData.LastTickCount + 1
            Call RetryCounterIncrement()
        Catch ex As Exception
            MsgBox("123")
        End Try
        ScheduleData.LastTickCount = 0
        Call RetryCounterIncrement()
        End
    End Sub

    ''' <summary>
    ''' For each branch it compares the total course hours at the branch's level with the number of
    ''' its Active slots across the week. Example: courses needing 32 hours against 30 active slots
    ''' produce the message for that branch.
    ''' </summary>
    Private Function ValidateAssignments() As String
        Dim hocaninbolamk As Integer
        Dim i, k As Integer
        Dim kelimece As String
        For i = 0 To ScheduleData.Plan.BranchCount - 1
            k = 0
            hocaninbolamk = 0
            For j = 0 To ScheduleData.Plan.CourseCount - 1
                k = k + ScheduleData.Courses(j).Starts(ScheduleData.Branches(i).Kind - ScheduleData.Plan.Version)
            Next
            For z = 0 To ScheduleData.Week.Count - 1
                If ScheduleData.Branches(i).Active(z) Then
                    hocaninbolamk = hocaninbolamk + 1
                End If
            Next z
            ' Only the first branch over its limit is reported; later branches are not checked.
            If k > hocaninbolamk Then
                kelimece = ScheduleData.Branches(i).Title & "  şubesine açık saat sayısından daha fazla ders atanmış."
                Exit For
            End If
        Next i
        ' When every branch fits, kelimece is never assigned and the function returns Nothing.
        Return kelimece
    End Function

    Private Sub ShowMessage(fır As String)
        ' The text is set before ShowForm is called, so ReportForm already shows the message when
        ' it opens.
        My.Forms.ReportForm.ReportTextBox.Text = fır
        ShowForm(My.Forms.ReportForm, 1, Nothing)
    End Sub
End Class
