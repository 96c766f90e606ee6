' Places a two-hour lesson into a pair of consecutive slots for one section of the timetable.
' PlaceLesson runs a fixed chain of passes that alternate between a sequential scan and a batch of
' up to MaxRandomTries random draws, with the conditions loosened over the course of the chain,
' and ends with an unfiltered sweep of every start slot. Any candidate a pass accepts jumps to one
' shared label, where the teacher and the section are checked for both hours; only if both agree
' are the two hours written through AppState. The passes share slot, startSlot and attempts, and
' each switches itself off only when exhausted, so a rejected candidate sends the loop back into
' the same pass. The form field HidePlacementPrompts decides whether each placement asks the user
' a yes/no question.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches for a start slot whose hour and the next hour can both take assignment lessonIndex
    ''' for section sectionIndex. It returns True once both hours are recorded and False when the
    ''' final sweep runs out. groupIndex goes to the flag checks and placementMode is passed on to
    ''' AppState.
    ''' </summary>
    Public Function PlaceLesson(ByVal sectionIndex As Integer, ByVal lessonIndex As Integer, ByVal groupIndex As Integer, ByVal lessonKind As Integer, ByVal placementMode As Integer, ByVal caption As String) As Boolean
        Dim answer As Integer
        Dim placed As Boolean = False
        Dim candidate, attempts, startSlot, slot As Integer
        Dim liste(6) As Boolean
        attempts = 0
        slot = 0
        attempts = 1
        Dim scanPass1 As Integer
        ' Each pass has its own flag, where nonzero or True means the pass is still open. A flag
        ' is cleared only when its pass is exhausted. After the label rejects a candidate, the Do
        ' loop skips every finished pass and re-enters the one that produced the candidate.
        Dim randomPass0 As Integer = -1
        scanPass1 = -1
        Dim randomPass1 As Integer = -1
        Dim scanPass2 As Boolean = True
        Dim randomPass4 As Integer
        Dim randomPass3 As Integer
        Dim randomPass2 As Integer = -1
        Dim scanPass3 As Integer = -1
        randomPass3 = -1
        Dim scanPass4 As Integer = -1
        randomPass4 = -1
        Dim scanPass5 As Integer = -1
        Dim randomPass5 As Boolean = True
        Dim scanPass9 As Integer
        Dim scanPass8 As Integer
        Dim scanPass7 As Integer
        Dim scanPass6 As Integer = -1
        Dim randomPass6 As Integer = -1
        scanPass7 = -1
        Dim randomPass7 As Integer = -1
        scanPass8 = -1
        Dim randomPass8 As Integer = -1
        scanPass9 = -1
        Dim randomPass9 As Integer = -1
        Dim fullScan As Boolean = True
        ' startSlot is shared by every scan pass and the final sweep. A pass resets it to 0 when
        ' it ends, so the next pass starts from slot 0.
        startSlot = 0
        ' The only exits are a recorded placement or the final sweep reaching
        ' ScheduleData.Week.Count. Every pass must advance startSlot or attempts on each round, or
        ' the loop never ends.
        Do
            ' This runs once and draws MaxRandomTries random slots without testing any of them. Later
            ' passes overwrite slot, so only the random sequence is advanced.
            If randomPass0 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    ' Int floors Rnd() * (Week.Count - 4), so with Week.Count 12 each draw lies in
                    ' 0 to 7. This is narrower than the scan range, and random passes never
                    ' propose the last few starts.
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                End While
                randomPass0 = 0 : attempts = 0 : startSlot = 0
            End If

            If scanPass1 <> 0 Then
                ' candidate runs from startSlot to Week.Count - 3, so the pair's second hour is at
                ' most Week.Count - 2. With Week.Count 12 the candidates are 0 to 9, and the last
                ' pair tried is 9 and 10.
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' This scan uses the strictest test. The slot must be free for the course in
                    ' the assignment's room and pass IsEligibleSlotParity, and both
                    ' HasOtherFlagBothSides and HasFlagBothSidesWide must hold. The nested
                    ' single-line Ifs stop at the first False. The Ends index is
                    ' Branches(sectionIndex).Kind minus Plan.Version, so Kind 3 with Version 1
                    ' reads Ends(2). On a hit, startSlot moves past the candidate so a rejected
                    ' start is not tried again by this scan.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagBothSides(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then If HasFlagBothSidesWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                ' Clearing the flag marks the pass as done. Resetting startSlot and attempts gives
                ' the next pass slot 0 and a fresh draw count.
                scanPass1 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass1 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    ' Each random pass tests at most MaxRandomTries draws. If MaxRandomTries is 0 or less, no
                    ' draw is tested and the pass ends at once.
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' This is the same test as the first scan, except that the last check is
                    ' HasFlagEitherSideWide. A hit leaves attempts and startSlot untouched, so if
                    ' the label rejects the slot, this pass resumes with the draws it has left.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagBothSides(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then GoTo kızgant0
                End While
                randomPass1 = 0 : startSlot = 0 : attempts = 0
            End If

            If scanPass2 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' These are the same conditions as the previous random pass, applied to each
                    ' candidate in order, so no start that fits them is skipped.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagBothSides(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass2 = False : startSlot = 0 : attempts = 0
            End If

            If randomPass2 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' HasOtherFlagBothSides gives way to HasOtherFlagEitherSide, which also takes
                    ' a text argument, while the wide check stays at either side.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case2_kkk") Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then GoTo kızgant0
                End While
                randomPass2 = 0 : startSlot = 0 : attempts = 0
            End If

            If scanPass3 <> 0 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' This is the scan counterpart of the previous random pass, with the same four
                    ' checks.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnornal_case2_aa") Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass3 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass3 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' These are the same two flag checks as the previous two passes, called in the
                    ' other order. A slot still passes only when both return True.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnornal_case2_bbb") Then GoTo kızgant0
                End While
                randomPass3 = 0 : startSlot = 0 : attempts = 0
            End If

            If scanPass4 <> 0 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' This is the scan counterpart of the previous random pass, using the same
                    ' swapped call order.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnornal_case2ccc") Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass4 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass4 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' The HasOtherFlag test is dropped here. Beyond availability and parity, only
                    ' HasFlagEitherSideWide is kept.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then GoTo kızgant0
                End While
                randomPass4 = 0 : startSlot = 0 : attempts = 0
            End If

            If scanPass5 <> 0 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' This is the scan counterpart of the previous random pass, with the same
                    ' three checks.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass5 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass5 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' Here the wide check is dropped instead, and HasOtherFlagEitherSide is kept
                    ' alongside availability and parity.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnornal_case2_ddd") Then GoTo kızgant0
                End While
                randomPass5 = False : startSlot = 0 : attempts = 0
            End If

            If scanPass6 <> 0 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' This is the scan counterpart of the previous random pass, with the same
                    ' three checks.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnornal_case2_eee") Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass6 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass6 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' These are the same checks as randomPass4, so this gives a second batch of
                    ' random draws under that rule.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then GoTo kızgant0
                End While
                randomPass6 = 0 : startSlot = 0 : attempts = 0
            End If

            If scanPass7 <> 0 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' This repeats the scanPass5 checks from slot 0.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasFlagEitherSideWide(lessonIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version)) Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass7 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass7 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' Only room availability and parity remain in this pass.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then GoTo kızgant0
                End While
                randomPass7 = 0 : startSlot = 0 : attempts = 0
            End If

            If scanPass8 <> 0 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' This is the scan counterpart of the previous random pass, testing only
                    ' availability and parity in slot order.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass8 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass8 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' HasOtherFlagEitherSide is checked again on top of availability and parity,
                    ' repeating the randomPass5 rule.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnornal_case2_fff") Then GoTo kızgant0
                End While
                randomPass8 = 0 : startSlot = 0 : attempts = 0
            End If

            If scanPass9 <> 0 Then
                For candidate = CShort(startSlot) To ScheduleData.Week.Count - 3
                    ' These are the same checks as scanPass6, run again from slot 0.
                    slot = candidate : If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then If IsEligibleSlotParity(slot) Then If HasOtherFlagEitherSide(sectionIndex, slot, groupIndex, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnornal_case2_ggg") Then startSlot = candidate + 1 : GoTo kızgant0
                Next
                scanPass9 = 0 : startSlot = 0 : attempts = 0
            End If

            If randomPass9 <> 0 Then
                While 1
                    Randomize(DateAndTime.Timer)
                    slot = 0.0! + Int(Rnd() * (ScheduleData.Week.Count - 4))
                    attempts = attempts + 1
                    If attempts > MaxRandomTries Then
                        Exit While
                    End If
                    ' This last random pass checks availability alone, and parity is no longer
                    ' required.
                    If ScheduleData.IsCourseAvailable(slot, sectionIndex, ScheduleData.Assignments(lessonIndex).Room, lessonIndex) Then GoTo kızgant0
                End While
                randomPass9 = 0 : startSlot = 0 : attempts = 0
            End If

            If fullScan Then
                ' The final sweep tries every start from 0 in turn with no pre-checks. The teacher
                ' and section checks after the label make the whole decision.
                slot = startSlot
                ' startSlot is bumped before the end test. With Week.Count 12, the starts tried
                ' are 0 to 10, and the loop exits when startSlot reaches 12 with placed still
                ' False.
                startSlot = startSlot + 1 : If startSlot = ScheduleData.Week.Count Then fullScan = False : attempts = 0 : placed = False : Exit Do
            End If
' Every pass that accepts a slot arrives here with slot set. If a check here fails, control
' reaches Loop and goes back to the top of the Do.
kızgant0:
            ' The teacher is checked first, for the pair slot and slot + 1. The arguments go
            ' through fresh locals, so nothing the callee does to them can change slot or
            ' lessonIndex.
            Dim aha_veli As Integer = slot : Dim cavuş As Integer = slot + 1 : Dim bomba As Integer = lessonIndex : Dim top_var_mı As String = "command12_case2222222222" : Dim kippa_var_mı As String = "Öğretmenin bu saati uygun değil." : If CheckTeacherConflict(aha_veli, cavuş, bomba, top_var_mı, kippa_var_mı) Then
                ' The section is checked for both hours only after the teacher check has passed.
                ' The message text is the section counterpart of the teacher one.
                Dim aha_veli1 As Integer = slot : Dim cavuş1 As Integer = slot + 1 : Dim bomba1 As Integer = sectionIndex : Dim top_var_mı1 As String = "aas_asaw" : Dim bomba2 As Integer = lessonIndex : Dim kippa_var_mı1 As String = "Şubenin bu saati uygun değil." : If IsSlotAvailable(aha_veli1, cavuş1, bomba1, top_var_mı1, bomba2, kippa_var_mı1) Then

                    ' Both hours are recorded with kind 2. Only the first hour gets True, and each
                    ' hour takes its own Branches(sectionIndex).Aliases entry.
                    AppState(slot, sectionIndex, lessonIndex, 2, True, ScheduleData.Branches(sectionIndex).Aliases(slot), "normal_case222222_aaaaaaaaaaaa", placementMode)

                    AppState(slot + 1, sectionIndex, lessonIndex, 2, False, ScheduleData.Branches(sectionIndex).Aliases(slot + 1), "normal_case22222_bbbbbbbbb", placementMode)
                    liste(ScheduleData.FindGroupIndex(slot)) = True

                    ' The prompt shows the assignment's Span, Room and Column. The answer is used
                    ' only to turn further prompts off.
                    If HidePlacementPrompts = False Then answer = MsgBox(" dolan ders sayısı  " & ScheduleData.Assignments(lessonIndex).Span & "    dersin adı:   " & ScheduleData.Assignments(lessonIndex).Room & "ders sayısı: " & ScheduleData.Assignments(lessonIndex).Column, MsgBoxStyle.YesNo)
                    ' 6 is the Yes result. HidePlacementPrompts is a form field, so after one Yes the prompt is
                    ' skipped for every later placement on this form. answer is local and starts
                    ' at 0, so with HidePlacementPrompts already True this line never sets it again.
                    If answer = 6 Then HidePlacementPrompts = True

                    ' placed is set to True only on this path. If the final sweep runs out
                    ' instead, the function returns False.
                    placed = True
                    Exit Do
                End If
            End If
        Loop
        Return placed
    End Function

End Class
