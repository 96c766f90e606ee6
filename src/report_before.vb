''' <summary>
''' Runs a series of consistency checks over the schedule data when the form loads and lists each
''' problem found as a numbered row in ResultList, with the message in a subitem. The checks cover
''' branches whose first TimetableForm count exceeds the second, branches whose summed lesson hours
''' exceed their active slots, teachers whose lesson count exceeds their open hours, and teacher
''' slots left open past the daily maximum. The counter sor_say numbers the rows and also indexes
''' the row just added, so it must stay equal to Items.Count. When no check fires, a single
''' placeholder row is shown instead.
''' </summary>
Public Class report_before

    Private Sub report_before_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing first keeps sor_say - 1 equal to the index of each newly added row; leftover
        ' rows would shift subitems onto the wrong row.
        ResultList.Items.Clear()
        Dim j, iAcilAkş, iDersToplam, m As Integer
        Dim sor_say As Integer = 0
        Dim p As Long
        Dim mt, ogt, gn As Integer
        For p = 0 To ScheduleData.Plan.BranchCount - 1
            ' A branch is flagged only when the first count is strictly greater than the second.
            If TimetableForm.CountDoubleHours(CInt(p)) > TimetableForm.CountAdjacentSlots(CInt(p)) Then
                sor_say = sor_say + 1
                ResultList.Items.Add(sor_say)
                ResultList.Items(sor_say - 1).SubItems.Add(ScheduleData.Branches(CInt(p)).Title & " şubesinin ikili ders öbekleri alanlarında daralma bulunmakta. Bu şubenin açık-kapalı saatlerini kontrol ediniz")
            End If
        Next
        For j = 0 To ScheduleData.Plan.BranchCount - 1
            ' Reset for each branch so totals do not carry over between branches.
            iDersToplam = 0
            For m = 0 To ScheduleData.Plan.CourseCount - 1
                ' Lesson hours are indexed by the branch's LessonKey offset by Version, summed
                ' over all groups.
                iDersToplam = iDersToplam + ScheduleData.Courses(m).Starts(ScheduleData.Branches(j).Kind - ScheduleData.Plan.Version)
            Next
            iAcilAkş = 0
            ' Counts every slot in the week where this branch is active.
            For m = 0 To ScheduleData.Week.Count - 1
                If ScheduleData.Branches(j).Active(m) Then
                    iAcilAkş = iAcilAkş + 1
                End If
            Next
            ' For example, 30 assigned hours against 28 active slots adds a row; equal counts
            ' pass.
            If iDersToplam > iAcilAkş Then
                sor_say = sor_say + 1
                ResultList.Items.Add(sor_say)
                ResultList.Items(sor_say - 1).SubItems.Add(ScheduleData.Branches(j).Title & "  şubesine açık saat sayısından daha fazla ders atanmış.")
            End If
        Next


        'verilen tum saatler, butun sube ve ogretmen atamasi toplami ogretmenin yapabildigi saat sayisindan fazla olamaz.
        For j = 0 To ScheduleData.Plan.TeacherCount - 1
            iDersToplam = TimetableForm.CountLessons(j, 1)
            ' The teacher index is narrowed to Short for this call.
            iAcilAkş = TimetableForm.CountOpenHoursOfTeacher(CShort(j))
            If iDersToplam > iAcilAkş Then
                sor_say = sor_say + 1
                ResultList.Items.Add(sor_say)
                ResultList.Items(sor_say - 1).SubItems.Add(ScheduleData.Teachers(j).Subject & "  öğretmenine açık saat sayısından daha fazla ders atanmış.")
            End If
        Next
        For ogt = 0 To ScheduleData.Plan.TeacherCount - 1
            For gn = 0 To ScheduleData.Week.Count - 1 'gunluk
                ' If MaxLoad is above 9, this loop runs zero times and no row is added.
                For mt = ScheduleData.Plan.MaxLoad To 9 'max derse gore

                    ' The slot index Mod 10 is taken as the hour within a day. With
                    ' MaxLoad 7, gn 18 gives 8, reported as hour 9. Each gn matches at
                    ' most one mt.
                    If gn Mod 10 = mt Then 'gunde mt kadar max ders varmis gibi.Max dersler duzgun tabakalastigi icin baktim.
                        ' Only slots still open for the teacher are reported.
                        If ScheduleData.Teachers(ogt).Flags(gn) Then

                            sor_say = sor_say + 1
                            ResultList.Items.Add(sor_say)
                            ' The hour is shown as mt + 1 because mt counts from zero within the
                            ' day.
                            ResultList.Items(sor_say - 1).SubItems.Add("Günlük ders sayısı " & CInt(ScheduleData.Plan.MaxLoad) & " olmasına rağmen " & ScheduleData.Teachers(ogt).Subject & " öğretmenin " & ScheduleData.Week.Names(ScheduleData.FindGroupIndex(gn)) & " günü " & mt + 1 & ". saati açık görünüyor.")

                        End If
                    End If
                Next
            Next

        Next

        ' sor_say is still 0 here, so sor_say - 1 indexes the placeholder at position 0.
        If ResultList.Items.Count = 0 Then
            sor_say = sor_say + 1
            ResultList.Items.Add("")
            ResultList.Items(sor_say - 1).SubItems.Add("Bir sorun bulunamadı.")
            ' The status reports 0 because the placeholder row is not a real finding.
            StatusLabel.Text = 0 & " kayıt bulunmaktadır."
        Else
            StatusLabel.Text = ResultList.Items.Count & " kayıt bulunmaktadır."
        End If
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
