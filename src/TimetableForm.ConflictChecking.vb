Imports System
Imports Microsoft.VisualBasic.FileIO
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.Compatibility

Partial Class TimetableForm
  Inherits System.Windows.Forms.Form

#Region "Zamanlayıcı"

#End Region

  ''' <summary>
  ''' Label control that CancelDeployment and StopDeployment clear when a run ends without a
  ''' finished distribution.
  ''' </summary>
  Public WithEvents Label18 As Label

  ''' <summary>
  ''' Ends a successful run. It closes the trace file and the file numbered 3, stops
  ''' DistributionTimer and resets the counters and progress bar. It then marks the schedule as
  ''' distributed with a saved distribution. Unless arabildigince is True, it writes a trace line
  ''' and saves the data file with rakam as its score. Call it from the UI thread, because it
  ''' changes controls directly.
  ''' </summary>
  Public Sub FinishDeployment(ByVal arabildigince As Boolean, ByVal rakam As Integer)
    ' ApplyMode(0) runs before the rest of the teardown, so any mode change it makes is in place
    ' before the labels are reset and the file is saved.
    Call ApplyMode(0)
    ' The nested single-line If writes only when both conditions hold: the run is not an
    ' arabildigince run, and tracing to file number 112 is enabled. The current ChainLength is
    ' appended to the trace text.
    If arabildigince = False Then If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "Dağıtım Gerçekleşti Bitsin " & ChainLength)
    ' Closes file number 112 only when tracing is enabled, so the file stays open for nothing
    ' after this point. ResumeDeployment, unlike this method, leaves it open.
    If ScheduleData.IsTraceFileEnabled Then FileClose(112)
    Flag29 = False
    ' Stopping the timer here ends the tick-driven search, so no further ticks can change the
    ' state that is being finalised below.
    DistributionTimer.Stop()
    ActionButton.Enabled = True
    ActionButton.Text = "Dağıtımı Sıfırla"
    StartButton.Enabled = True
    ' The bar is zeroed along with the counters and then set to Maximum below, so the run ends
    ' showing a full bar.
    AssignmentProgress.Value = 0
    SubtitleLabel.Text = "0"
    PendingCountLabel.Text = "0"
    DetailLabel.Text = "0"
    InfoLabel1.Text = "Dağıtım işlemi tamamlandı."
    InfoLabel1.Refresh()
    ScheduleData.DistributionStatus = "Dağıtım işlemi tamamlandı."
    AssignmentProgress.Value = AssignmentProgress.Maximum
    ' IsDistributed and HasSavedDistribution are both set True. Cancel and Stop later read
    ' HasSavedDistribution to decide which score and flag to save with.
    ScheduleData.IsDistributed = True
    FileClose(3)
    ScheduleData.Plan.HasSavedDistribution = True
    ' The save receives rakam as its score and "True" as the last argument. When arabildigince is
    ' True no save happens, so the caller must persist the result itself.
    If arabildigince = False Then SaveDataFile(False, arabildigince, "dağıtım_gerçekleşti_bitsin_jjhhgg", rakam, "True")
    ' When ScheduleData.KeepSearching is False, OverrideCheckBox is checked before returning. When
    ' it is True, the checkbox keeps its current state.
    If ScheduleData.KeepSearching = False Then OverrideCheckBox.Checked = True
  End Sub
  ''' <summary>
  ''' Restarts a run that reached a result but must keep going. It logs to the still-open trace file
  ''' and restarts DistributionTimer. The Start button is locked and the action button shows the
  ''' stop text, matching a running search. The arabildigince parameter is accepted but does not
  ''' change any step.
  ''' </summary>
  Public Sub ResumeDeployment(ByVal arabildigince As Boolean)
    If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "dağıtım_gerçekleşti_bitsin_ama_tekrar_donecek " & ChainLength)
    ' The timer restarts before the controls are updated. Its ticks are dispatched on the UI
    ' thread, so none runs until this method returns.
    DistributionTimer.Start()
    StartButton.Enabled = False
    ActionButton.Text = "Durdur"
    AssignmentProgress.Value = 0
    ' Shows the stored _pendingCount instead of "0", so the pending display carries over into the
    ' resumed run.
    PendingCountLabel.Text = _pendingCount
    ' Closes file number 3 but keeps 112 open, so tracing continues across the resumed run.
    FileClose(3)
  End Sub

  ''' <summary>
  ''' Aborts a run without a finished distribution. It first checks the override, teachers and
  ''' branches checkboxes, then clears timers, counters, conflict totals and labels, and re-enables
  ''' the UI. It optionally resets the timetable and saves. The text parameter does not affect any
  ''' step.
  ''' </summary>
  Public Sub CancelDeployment(ByVal secim As Short, ByVal text As String, ByVal acilsin As Boolean, ByVal arabildigince As Boolean)
    If arabildigince = False Then If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "dağıtım_bitsin_jjdfsd" & ChainLength)
    ' Checking these three boxes is the only step that StopDeployment lacks. Otherwise the two
    ' teardowns run the same sequence.
    OverrideCheckBox.Checked = True
    IncludeTeachersCheckBox.Checked = True
    BranchesCheckBox.Checked = True
    ' Unlike FinishDeployment, file number 112 is closed whether or not tracing is enabled.
    FileClose(112)
    Flag29 = False
    DistributionTimer.Stop()
    ElapsedSeconds = 0
    ElapsedTimeLabel.Text = FormatClock(ElapsedSeconds)
    ElapsedTimeLabel.Text = "00:00:00"
    Label18.Text = ""
    ScheduleData.BranchConflictCount = 0
    ScheduleData.TeacherConflictCount = 0
    AppendLog("Dağıtım gerçekleşmeden, işlem sonlandırıldı...")
    StartButton.Enabled = True
    AssignmentProgress.Value = 0
    SubtitleLabel.Text = "0"
    PendingCountLabel.Text = "0"
    DetailLabel.Text = "0"
    ' secim = 0 leaves the action button disabled with the stop caption. Any other value enables
    ' it with the reset caption, as FinishDeployment does.
    If secim = 0 Then
      ActionButton.Enabled = False
      ActionButton.Text = "Durdur"
    Else
      ActionButton.Enabled = True
      ActionButton.Text = "Dağıtımı Sıfırla"
    End If
    AttemptsLabel.Text = "Deneme Sayısı"
    InfoLabel1.Text = "Ders dağıtımı başlamadı."
    ScheduleData.DistributionStatus = "Ders dağıtımı başlamadı."
    ScheduleData.IsDistributed = False
    FileClose(3)
    ' When arabildigince is False, ResetTimetable(False, "") clears the partial placement. An
    ' arabildigince run keeps whatever was placed.
    If arabildigince = False Then ResetTimetable(False, "")
    ' Re-enables tab pages 1 through 10. This needs at least 11 pages, because a smaller TabPages
    ' collection makes the indexer throw. Page 0 is not touched.
    For i As Short = 1 To 10
      MainTabs.TabPages(i).Enabled = True
    Next
    ' Saving happens only when acilsin and arabildigince are both False. Either flag being True
    ' skips closing file 1 and saving.
    If acilsin = False And arabildigince = False Then
      FileClose(1)
      ' With a saved distribution, the save keeps ScheduleData.BestConflictScore and "True".
      ' Without one, it records a score of 10000 and "False". Here the first argument is False in
      ' the saved case and True otherwise.
      If ScheduleData.Plan.HasSavedDistribution = True Then
        SaveDataFile(False, arabildigince, "dağıtım_bitsin_jkhgfc", ScheduleData.BestConflictScore, "True")
      Else
        SaveDataFile(True, arabildigince, "dağıtım_bitsin_jkhwerv", 10000, "False")
      End If

    End If
  End Sub
  ''' <summary>
  ''' Performs the same teardown as CancelDeployment, with two differences. It leaves the three
  ''' checkboxes as they are. It also passes True as the first save argument in both branches, where
  ''' Cancel passes False when a distribution was saved.
  ''' </summary>
  Public Sub StopDeployment(ByVal secim As Short, ByVal text As String, ByVal acilsin As Boolean, ByVal arabildigince As Boolean)
    If arabildigince = False Then If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "dağıtım_bitsin_jjdfsd" & ChainLength)
    FileClose(112)
    Flag29 = False
    DistributionTimer.Stop()
    ElapsedSeconds = 0
    ElapsedTimeLabel.Text = FormatClock(ElapsedSeconds)
    ElapsedTimeLabel.Text = "00:00:00"
    Label18.Text = ""
    ScheduleData.BranchConflictCount = 0
    ScheduleData.TeacherConflictCount = 0
    AppendLog("Dağıtım gerçekleşmeden, işlem sonlandırıldı...")
    StartButton.Enabled = True
    AssignmentProgress.Value = 0
    SubtitleLabel.Text = "0"
    PendingCountLabel.Text = "0"
    DetailLabel.Text = "0"
    If secim = 0 Then
      ActionButton.Enabled = False
      ActionButton.Text = "Durdur"
    Else
      ActionButton.Enabled = True
      ActionButton.Text = "Dağıtımı Sıfırla"
    End If
    AttemptsLabel.Text = "Deneme Sayısı"
    InfoLabel1.Text = "Ders dağıtımı başlamadı."
    ScheduleData.DistributionStatus = "Ders dağıtımı başlamadı."
    ScheduleData.IsDistributed = False
    FileClose(3)
    If arabildigince = False Then ResetTimetable(False, "")
    For i As Short = 1 To 10
      MainTabs.TabPages(i).Enabled = True
    Next
    ' The same acilsin/arabildigince gate as CancelDeployment: both must be False for file 1 to be
    ' closed and the data saved.
    If acilsin = False And arabildigince = False Then
      FileClose(1)
      ' The score and flag follow HasSavedDistribution exactly as in CancelDeployment:
      ' BestConflictScore with "True", or 10000 with "False".
      If ScheduleData.Plan.HasSavedDistribution = True Then
        SaveDataFile(True, arabildigince, "dağıtım_bitsin_jyuwe", ScheduleData.BestConflictScore, "True")
      Else
        SaveDataFile(True, arabildigince, "dağıtım_bitsin_erczq", 10000, "False")
      End If
    End If
  End Sub
  ''' <summary>
  ''' Lets the user pick an .hkk file starting in dizin and loads it. If the dialog is cancelled,
  ''' nothing changes.
  ''' </summary>
  Public Sub OpenSchedule(ByVal dizin As String)

    Dim ff As String
    With Me.OpenDialog
      .Filter = "Timetable Maker File|*.hkk"
      .InitialDirectory = dizin
      ' The file is loaded only on DialogResult.OK. Any other result leaves the open schedule as
      ' it is.
      If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
        ' The first tab is selected and repainted before LoadDataFile runs, so the load happens
        ' with that tab showing.
        Me.MainTabs.SelectTab(0)

        Me.MainTabs.Refresh()
        ff = .FileName

        LoadDataFile(ff, False, True)
      End If
    End With
  End Sub

  ''' <summary>
  ''' Scans the placements for pile-ups and fills ScheduleData.BranchConflicts through
  ''' AddScheduleEntry and the teacher list through AddScheduleEntry2. It then rebuilds both lists
  ''' on form_report_after and scores the result. With showReport True the report form opens modally
  ''' and the function returns False. Otherwise it lowers BestConflictScore when the new score is
  ''' smaller, and returns True only in that case.
  ''' </summary>
  Public Function CheckConflicts(ByVal showReport As Boolean) As Boolean
    Dim changed As Boolean
    Dim slots(9) As Short
    Dim slot0, slot1, slot2, slot3, slot4, slot5, slot6, slot7, slot8, slot9 As Short
    Dim marks(9) As Boolean
    ScheduleData.BranchConflictCount = 0
    ScheduleData.TeacherConflictCount = 0
    My.Forms.form_report_after.BranchList.Items.Clear()
    Dim mark0, mark1, mark2, mark3, mark4, mark5, mark6, mark7, mark8, mark9 As Boolean
    Dim groupIdx, cellIdx, n, count, pos, code, teacherCode As Integer
    Dim lessonName, groupName, ownerName As String
    Dim row, total As Integer
    ' Walks entries 0 to Plan.TeacherCount - 1 of ScheduleData.Teachers against every cell of the
    ' week. The cell arrays must reach index FindGroupIndex(cellIdx) * 10 + 9 for each cell.
    For groupIdx = 0 To ScheduleData.Plan.TeacherCount - 1
      For cellIdx = 0 To ScheduleData.Week.Count - 1
        mark0 = False
        mark1 = False
        mark2 = False
        mark3 = False
        mark4 = False
        mark5 = False
        mark6 = False
        mark7 = False
        slots(0) = 0
        slots(1) = 0
        slots(2) = 0
        slots(3) = 0
        slots(4) = 0
        slots(5) = 0
        slots(6) = 0
        slots(7) = 0
        slots(8) = 0
        slots(9) = 0
        marks(0) = False
        marks(1) = False
        marks(2) = False
        marks(3) = False
        marks(4) = False
        marks(5) = False
        marks(6) = False
        marks(7) = False
        marks(8) = False
        marks(9) = False
        ' Only marked cells start a check. The code, lesson text and name of this cell become the
        ' keys that the group's other cells are compared against.
        If ScheduleData.Teachers(groupIdx).Marks(cellIdx) Then
          code = ScheduleData.Teachers(groupIdx).Counts(cellIdx)
          lessonName = ScheduleData.Teachers(groupIdx).Texts(cellIdx)
          groupName = ScheduleData.Teachers(groupIdx).Names(cellIdx)
          ownerName = ScheduleData.Teachers(groupIdx).Title
          count = 0
          ' Checks the ten cells of the block FindGroupIndex(cellIdx) * 10 to * 10 + 9. For
          ' example, a group index of 2 checks cells 20 to 29.
          For n = 0 To 9
            pos = ScheduleData.FindGroupIndex(cellIdx) * 10 + n
            ' A cell counts only if it is marked and both its name and its text equal this cell's,
            ' with the name and text non-empty. The current cell is included, since it lies in its
            ' own block.
            If ScheduleData.Teachers(groupIdx).Names(pos) = groupName And groupName <> "" And ScheduleData.Teachers(groupIdx).Marks(pos) Then
              If ScheduleData.Teachers(groupIdx).Texts(pos) = lessonName And lessonName <> "" Then
                count = count + 1
                ' slots(n) holds the absolute cell number and marks(n) flags it as real. A slot
                ' value of 0 is therefore ambiguous without its mark.
                slots(n) = CShort(pos)
                marks(n) = True
              End If
            End If
          Next
          ' More than two matches is a pile-up. If cells 21, 22 and 25 match, count is 3, slots 1,
          ' 2 and 5 are 21, 22 and 25, and one entry is recorded.
          If count > 2 Then
            slot0 = slots(0)
            slot1 = slots(1)
            slot2 = slots(2)
            slot3 = slots(3)
            slot4 = slots(4)
            slot5 = slots(5)
            slot6 = slots(6)
            slot7 = slots(7)
            slot8 = slots(8)
            slot9 = slots(9)
            mark0 = marks(0)
            mark1 = marks(1)
            mark2 = marks(2)
            mark3 = marks(3)
            mark4 = marks(4)
            mark5 = marks(5)
            mark6 = marks(6)
            mark7 = marks(7)
            mark8 = marks(8)
            mark9 = marks(9)
            ' Every cell in the pile-up reaches this call. AddScheduleEntry drops repeats that
            ' have the same name, lesson and block index, so one pile-up yields one entry.
            AddScheduleEntry(code, groupName, CShort(cellIdx), CShort(count), lessonName, ScheduleData.FindGroupIndex(cellIdx), slot0, slot1, slot2, slot3, slot4, slot5, slot6, slot7, slot8, slot9, mark0, mark1, mark2, mark3, mark4, mark5, mark6, mark7, mark8, mark9, "sube")
          End If
        End If
      Next
    Next
    My.Forms.form_report_after.TeacherList.Items.Clear()
    ' The second pass walks entries 0 to Plan.BranchCount - 1 of ScheduleData.Branches. It matches
    ' only on Labels, not on Codes, and hands matches to AddScheduleEntry2 with the kind
    ' "ogretmen".
    For groupIdx = 0 To ScheduleData.Plan.BranchCount - 1
      For cellIdx = 0 To ScheduleData.Week.Count - 1
        mark0 = False
        mark1 = False
        mark2 = False
        mark3 = False
        mark4 = False
        mark5 = False
        mark6 = False
        mark7 = False
        slots(0) = 0
        slots(1) = 0
        slots(2) = 0
        slots(3) = 0
        slots(4) = 0
        slots(5) = 0
        slots(6) = 0
        slots(7) = 0
        slots(8) = 0
        slots(9) = 0
        marks(0) = False
        marks(1) = False
        marks(2) = False
        marks(3) = False
        marks(4) = False
        marks(5) = False
        marks(6) = False
        marks(7) = False
        marks(8) = False
        marks(9) = False
        If ScheduleData.Branches(groupIdx).Marks(cellIdx) Then
          teacherCode = ScheduleData.Branches(groupIdx).Index
          lessonName = ScheduleData.Branches(groupIdx).Codes(cellIdx)
          ownerName = ScheduleData.Branches(groupIdx).Labels(cellIdx)
          groupName = ScheduleData.Branches(groupIdx).Title
          count = 0
          For n = 0 To 9
            pos = ScheduleData.FindGroupIndex(cellIdx) * 10 + n
            ' Three or more marked cells in the block with the same non-empty label form a
            ' pile-up. The label is passed as both the name and the lesson arguments.
            If ScheduleData.Branches(groupIdx).Labels(pos) = ownerName And ownerName <> "" And ScheduleData.Branches(groupIdx).Marks(pos) Then
              count = count + 1
              slots(n) = CShort(pos)
              marks(n) = True
            End If
          Next
          If count > 2 Then
            slot0 = slots(0)
            slot1 = slots(1)
            slot2 = slots(2)
            slot3 = slots(3)
            slot4 = slots(4)
            slot5 = slots(5)
            slot6 = slots(6)
            slot7 = slots(7)
            slot8 = slots(8)
            slot9 = slots(9)
            mark0 = marks(0)
            mark1 = marks(1)
            mark2 = marks(2)
            mark3 = marks(3)
            mark4 = marks(4)
            mark5 = marks(5)
            mark6 = marks(6)
            mark7 = marks(7)
            mark8 = marks(8)
            mark9 = marks(9)
            AddScheduleEntry2(teacherCode, ownerName, CShort(cellIdx), CShort(count), ownerName, ScheduleData.FindGroupIndex(cellIdx), slot0, slot1, slot2, slot3, slot4, slot5, slot6, slot7, slot8, slot9, mark0, mark1, mark2, mark3, mark4, mark5, mark6, mark7, mark8, mark9, "ogretmen")
          End If
        End If
      Next
    Next
    ' A numbered row is added for every entry, but its text columns are filled only for entries
    ' whose Label is "sube".
    For row = 0 To ScheduleData.BranchConflictCount - 1
      My.Forms.form_report_after.BranchList.Items.Add(CStr(row + 1))
      If ScheduleData.BranchConflicts(row).Label = "sube" Then
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(ScheduleData.BranchConflicts(row).Code & " şubesinin ")
        ' EndHour holds the block index from FindGroupIndex, which selects the name from
        ' Week.Names. StartMinute holds the match count shown as the number of hours.
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(ScheduleData.Week.Names(ScheduleData.BranchConflicts(row).EndHour) & " günü ")
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(CStr(ScheduleData.BranchConflicts(row).StartMinute) & " saat ")
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(ScheduleData.BranchConflicts(row).Name & " dersi yerleşti.")
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(" dersi bulunmakta.")
      End If
    Next
    ' Only entries labelled "ogretmen" add rows. Each row's text is built from the code, the
    ' branch title at index EndMinute, the block name and the count.
    For row = 0 To ScheduleData.TeacherConflictCount - 1
      If ScheduleData.TeacherConflicts(row).Label = "ogretmen" Then
        My.Forms.form_report_after.TeacherList.Items.Add(CStr(row + 1))
        My.Forms.form_report_after.TeacherList.Items(row).SubItems.Add(ScheduleData.TeacherConflicts(row).Code & " in " & ScheduleData.Branches(ScheduleData.TeacherConflicts(row).EndMinute).Title & " şubesinde 1 günde (" & ScheduleData.Week.Names(ScheduleData.TeacherConflicts(row).EndHour) & ") " & CStr(ScheduleData.TeacherConflicts(row).StartMinute) & " saat dersi bulunmakta.")
      End If
    Next
    ' The form is kept between reports, so a report with pile-ups turns back on what an ideal
    ' one (or CountConflicts) turned off.
    My.Forms.form_report_after.FindBetterButton.Enabled = True
    My.Forms.form_report_after.ShowAllCheckBox.Enabled = True
    ' The two buttons stay disabled only when both lists are empty.
    If My.Forms.form_report_after.BranchList.Items.Count = 0 Then
      If My.Forms.form_report_after.TeacherList.Items.Count = 0 Then
        My.Forms.form_report_after.FindBetterButton.Enabled = False
        My.Forms.form_report_after.ShowAllCheckBox.Enabled = False
      End If
    End If
    ' The score weighs each branch-list row at 10 and each teacher-list row at 3. For example, 2
    ' branch rows and 1 teacher row give 20 + 3 = 23. Zero means no pile-ups.
    total = My.Forms.form_report_after.TeacherList.Items.Count * 3 + My.Forms.form_report_after.BranchList.Items.Count * 10
    ' The modal report blocks until it is closed. BestConflictScore is not compared or updated in
    ' this branch.
    If showReport Then
      VB6.Support.ShowForm(My.Forms.form_report_after, VB6.FormShowConstants.Modal, Nothing)
    Else
      ' Only a strictly smaller total replaces the stored best. CShort requires the total to stay
      ' within Short range.
      If total < ScheduleData.BestConflictScore Then
        ScheduleData.BestConflictScore = CShort(total)
        changed = True
      End If
    End If
    Return changed
  End Function

  ''' <summary>
  ''' Runs the same scan, lists and scoring as CheckConflicts, but never shows the form and never
  ''' stores a score. It returns the smaller of the new total and BestConflictScore. The report
  ''' buttons are disabled when nothing is found, and nothing turns them back on here.
  ''' </summary>
  Public Function CountConflicts() As Integer
    Dim slots(9) As Short
    Dim slot0, slot1, slot2, slot3, slot4, slot5, slot6, slot7, slot8, slot9 As Short
    Dim marks(9) As Boolean
    ScheduleData.BranchConflictCount = 0
    ScheduleData.TeacherConflictCount = 0
    My.Forms.form_report_after.BranchList.Items.Clear()
    Dim mark0, mark1, mark2, mark3, mark4, mark5, mark6, mark7, mark8, mark9 As Boolean
    Dim groupIdx, cellIdx, n, count, pos, code, teacherCode As Integer
    Dim lessonName, groupName, ownerName As String
    Dim row, total As Integer
    For groupIdx = 0 To ScheduleData.Plan.TeacherCount - 1
      For cellIdx = 0 To ScheduleData.Week.Count - 1
        mark0 = False
        mark1 = False
        mark2 = False
        mark3 = False
        mark4 = False
        mark5 = False
        mark6 = False
        mark7 = False
        slots(0) = 0
        slots(1) = 0
        slots(2) = 0
        slots(3) = 0
        slots(4) = 0
        slots(5) = 0
        slots(6) = 0
        slots(7) = 0
        slots(8) = 0
        slots(9) = 0
        marks(0) = False
        marks(1) = False
        marks(2) = False
        marks(3) = False
        marks(4) = False
        marks(5) = False
        marks(6) = False
        marks(7) = False
        marks(8) = False
        marks(9) = False
        If ScheduleData.Teachers(groupIdx).Marks(cellIdx) Then
          code = ScheduleData.Teachers(groupIdx).Counts(cellIdx)
          lessonName = ScheduleData.Teachers(groupIdx).Texts(cellIdx)
          groupName = ScheduleData.Teachers(groupIdx).Names(cellIdx)
          ownerName = ScheduleData.Teachers(groupIdx).Title
          count = 0
          For n = 0 To 9
            pos = ScheduleData.FindGroupIndex(cellIdx) * 10 + n
            If ScheduleData.Teachers(groupIdx).Names(pos) = groupName And groupName <> "" And ScheduleData.Teachers(groupIdx).Marks(pos) Then
              If ScheduleData.Teachers(groupIdx).Texts(pos) = lessonName And lessonName <> "" Then
                count = count + 1
                slots(n) = CShort(pos)
                marks(n) = True
              End If
            End If
          Next
          If count > 2 Then
            slot0 = slots(0)
            slot1 = slots(1)
            slot2 = slots(2)
            slot3 = slots(3)
            slot4 = slots(4)
            slot5 = slots(5)
            slot6 = slots(6)
            slot7 = slots(7)
            slot8 = slots(8)
            slot9 = slots(9)
            mark0 = marks(0)
            mark1 = marks(1)
            mark2 = marks(2)
            mark3 = marks(3)
            mark4 = marks(4)
            mark5 = marks(5)
            mark6 = marks(6)
            mark7 = marks(7)
            mark8 = marks(8)
            mark9 = marks(9)
            AddScheduleEntry(code, groupName, CShort(cellIdx), CShort(count), lessonName, ScheduleData.FindGroupIndex(cellIdx), slot0, slot1, slot2, slot3, slot4, slot5, slot6, slot7, slot8, slot9, mark0, mark1, mark2, mark3, mark4, mark5, mark6, mark7, mark8, mark9, "sube")
          End If
        End If
      Next
    Next
    ' The teacher list is cleared between the two passes. Both lists are rebuilt from scratch on
    ' every call.
    My.Forms.form_report_after.TeacherList.Items.Clear()
    For groupIdx = 0 To ScheduleData.Plan.BranchCount - 1
      For cellIdx = 0 To ScheduleData.Week.Count - 1
        mark0 = False
        mark1 = False
        mark2 = False
        mark3 = False
        mark4 = False
        mark5 = False
        mark6 = False
        mark7 = False
        slots(0) = 0
        slots(1) = 0
        slots(2) = 0
        slots(3) = 0
        slots(4) = 0
        slots(5) = 0
        slots(6) = 0
        slots(7) = 0
        slots(8) = 0
        slots(9) = 0
        marks(0) = False
        marks(1) = False
        marks(2) = False
        marks(3) = False
        marks(4) = False
        marks(5) = False
        marks(6) = False
        marks(7) = False
        marks(8) = False
        marks(9) = False
        If ScheduleData.Branches(groupIdx).Marks(cellIdx) Then
          teacherCode = ScheduleData.Branches(groupIdx).Index
          lessonName = ScheduleData.Branches(groupIdx).Codes(cellIdx)
          ownerName = ScheduleData.Branches(groupIdx).Labels(cellIdx)
          groupName = ScheduleData.Branches(groupIdx).Title
          count = 0
          For n = 0 To 9
            pos = ScheduleData.FindGroupIndex(cellIdx) * 10 + n
            If ScheduleData.Branches(groupIdx).Labels(pos) = ownerName And ownerName <> "" And ScheduleData.Branches(groupIdx).Marks(pos) Then
              count = count + 1
              slots(n) = CShort(pos)
              marks(n) = True
            End If
          Next
          If count > 2 Then
            slot0 = slots(0)
            slot1 = slots(1)
            slot2 = slots(2)
            slot3 = slots(3)
            slot4 = slots(4)
            slot5 = slots(5)
            slot6 = slots(6)
            slot7 = slots(7)
            slot8 = slots(8)
            slot9 = slots(9)
            mark0 = marks(0)
            mark1 = marks(1)
            mark2 = marks(2)
            mark3 = marks(3)
            mark4 = marks(4)
            mark5 = marks(5)
            mark6 = marks(6)
            mark7 = marks(7)
            mark8 = marks(8)
            mark9 = marks(9)
            AddScheduleEntry2(teacherCode, ownerName, CShort(cellIdx), CShort(count), ownerName, ScheduleData.FindGroupIndex(cellIdx), slot0, slot1, slot2, slot3, slot4, slot5, slot6, slot7, slot8, slot9, mark0, mark1, mark2, mark3, mark4, mark5, mark6, mark7, mark8, mark9, "ogretmen")
          End If
        End If
      Next
    Next
    For row = 0 To ScheduleData.BranchConflictCount - 1
      My.Forms.form_report_after.BranchList.Items.Add(CStr(row + 1))
      If ScheduleData.BranchConflicts(row).Label = "sube" Then
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(ScheduleData.BranchConflicts(row).Code & " şubesinin ")
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(ScheduleData.Week.Names(ScheduleData.BranchConflicts(row).EndHour) & " günü ")
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(CStr(ScheduleData.BranchConflicts(row).StartMinute) & " saat ")
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(ScheduleData.BranchConflicts(row).Name & " dersi yerleşti.")
        My.Forms.form_report_after.BranchList.Items(row).SubItems.Add(" dersi bulunmakta.")
      End If
    Next
    For row = 0 To ScheduleData.TeacherConflictCount - 1
      If ScheduleData.TeacherConflicts(row).Label = "ogretmen" Then
        My.Forms.form_report_after.TeacherList.Items.Add(CStr(row + 1))
        My.Forms.form_report_after.TeacherList.Items(row).SubItems.Add(ScheduleData.TeacherConflicts(row).Code & " in " & ScheduleData.Branches(ScheduleData.TeacherConflicts(row).EndMinute).Title & " şubesinde 1 günde (" & ScheduleData.Week.Names(ScheduleData.TeacherConflicts(row).EndHour) & ") " & CStr(ScheduleData.TeacherConflicts(row).StartMinute) & " saat dersi bulunmakta.")
      End If
    Next
    ' Disabling here has the same effect as in CheckConflicts, but this method has no matching
    ' step that enables the buttons again.
    If My.Forms.form_report_after.BranchList.Items.Count = 0 Then
      If My.Forms.form_report_after.TeacherList.Items.Count = 0 Then
        My.Forms.form_report_after.FindBetterButton.Enabled = False
        My.Forms.form_report_after.ShowAllCheckBox.Enabled = False
      End If
    End If
    ' Uses the same 10-per-branch-row and 3-per-teacher-row score as CheckConflicts.
    total = My.Forms.form_report_after.TeacherList.Items.Count * 3 + My.Forms.form_report_after.BranchList.Items.Count * 10
    ' Returns the lower value without writing it back, so repeated calls leave BestConflictScore
    ' unchanged.
    If total < ScheduleData.BestConflictScore Then
      Return total
    Else
      Return ScheduleData.BestConflictScore
    End If
  End Function

  ''' <summary>
  ''' Appends one pile-up to ScheduleData.BranchConflicts unless an equal one is already listed. The
  ''' ten cell numbers and their flags are stored so the exact cells stay known.
  ''' </summary>
  Private Sub AddScheduleEntry(ByVal ownerCode As Integer, ByVal groupName As String, ByVal cell As Short, ByVal count As Short, ByVal lessonName As String, ByVal day As Short, ByVal cell0 As Short, ByVal cell1 As Short, ByVal cell2 As Short, ByVal cell3 As Short, ByVal cell4 As Short, ByVal cell5 As Short, ByVal cell6 As Short, ByVal cell7 As Short, ByVal cell8 As Short, ByVal cell9 As Short, ByVal mark0 As Boolean, ByVal mark1 As Boolean, ByVal mark2 As Boolean, ByVal mark3 As Boolean, ByVal mark4 As Boolean, ByVal mark5 As Boolean, ByVal mark6 As Boolean, ByVal mark7 As Boolean, ByVal mark8 As Boolean, ByVal mark9 As Boolean, ByVal kind As String)
    Dim i As Integer
    Dim found As Boolean = False
    ' Scans only the entries already counted. On the first call after CheckConflicts or
    ' CountConflicts reset the count, the scan is empty and the entry is appended.
    For i = 0 To ScheduleData.BranchConflictCount - 1
      ' For "sube", a duplicate must match the group name, the lesson and the block index stored
      ' in EndHour.
      If kind = "sube" Then
        If ScheduleData.BranchConflicts(i).Code = groupName Then
          If ScheduleData.BranchConflicts(i).Name = lessonName Then
            If ScheduleData.BranchConflicts(i).EndHour = day Then
              found = True
              Return
            End If
          End If
        End If
      End If
      ' For "ogretmen", only the lesson and block index need to match, so two groups with the same
      ' lesson in one block are stored once.
      If kind = "ogretmen" Then
        If ScheduleData.BranchConflicts(i).Name = lessonName Then
          If ScheduleData.BranchConflicts(i).EndHour = day Then
            found = True
            Return
          End If
        End If
      End If
    Next
    ' CByte throws OverflowException once the count would pass 255. The BranchConflicts array must
    ' also have room at the new last index.
    ScheduleData.BranchConflictCount = CByte(ScheduleData.BranchConflictCount + 1)
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Initialize()
    ' Kind records the entry's own position in the list.
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Kind = CByte(ScheduleData.BranchConflictCount - 1)
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Code = groupName
    ' The fields hold values unlike their names. StartHour is the starting cell, StartMinute the
    ' match count, EndHour the block index and EndMinute the owner code. The report reads them
    ' this way.
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).StartHour = cell
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).StartMinute = count
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Name = lessonName
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).EndHour = day
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).EndMinute = CShort(ownerCode)
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Label = kind
    ' Weights keeps the absolute cell number for each of the ten block slots. Unmatched slots hold
    ' 0.
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(0) = cell0
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(1) = cell1
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(2) = cell2
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(3) = cell3
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(4) = cell4
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(5) = cell5
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(6) = cell6
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(7) = cell7
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(8) = cell8
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Weights(9) = cell9
    ' Flags marks which of the ten Weights slots hold real matches. The report readers need it to
    ' tell a real cell 0 from an empty slot.
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(0) = mark0
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(1) = mark1
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(2) = mark2
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(3) = mark3
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(4) = mark4
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(5) = mark5
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(6) = mark6
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(7) = mark7
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(8) = mark8
    ScheduleData.BranchConflicts(ScheduleData.BranchConflictCount - 1).Flags(9) = mark9
  End Sub

End Class
