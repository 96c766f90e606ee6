' Reshuffles a weekly timetable held in the shared ScheduleData so that one course can be placed
' in a section by moving other lessons out of its way, and counts a teacher's periods marked 2.
' Scenarios seven and eight fit a course into two adjacent periods of one group. Each makes two
' passes: first with the earlier period free and the later one occupied, then the reverse. The
' occupant is moved elsewhere, and a same-teacher lesson in a section is swapped with another
' lesson there. Scenario two places a single period by moving another section's two-period block
' of the same teacher to a new pair. Candidates are screened with IsSlotAvailable and
' CheckTeacherConflict; only when a full set passes are the old slots cleared with ResetSlot and
' the new ones written with AppState, and the first success returns True.
Imports System.Data.OleDb
Imports System.Threading
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Drawing2D
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Math
Imports System.Web.HttpUtility
Imports System.Environment
Imports System.Net.Mail
Partial Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries to put courseIndex into two adjacent periods, hour and hour+1, of sectionIndex when
    ''' one of them is free and the other holds a single lesson. That lesson is moved to another
    ''' period, and a lesson of courseIndex's teacher found in a section at the clashing period is
    ''' traded with a different lesson of that section. slotCode is stored with both new periods.
    ''' ResetSlot and AppState are called only inside a block that sets the result to True and
    ''' exits, so a False result means none of those calls were made.
    ''' </summary>
    Public Function TryRescheduleScenarioSeven(ByVal sectionIndex As Integer, ByVal courseIndex As Integer, ByVal slotCode As Integer) As Boolean
        ' The result stays False unless one of the two commit blocks below runs.
        TryRescheduleScenarioSeven = False
        Randomize(DateAndTime.Timer)
        ' A number from 0 to 99 drawn after seeding from the timer prefixes every label passed to
        ' the helpers in this call; for example 42 gives "42 case2_senaryo7_aaa", so all labels of
        ' one call share the same prefix.
        Dim tag As Integer = Int(Rnd() * 100)
        ' canMove and teacherFree are Integer flags that use -1 for true and 0 for false; the If
        ' tests treat any nonzero value as true.
        Dim otherSection, targetHour, hour, swapHour, swapCourse, movedCourse, otherCourse, movedCode, otherCode, canMove, swapCode As Integer
        Dim teacherFree As Integer
        ' First pass: hour is the free half of the pair for courseIndex, and hour+1 holds the
        ' lesson that must make room.
        For hour = 0 To ScheduleData.Week.Count - 1
            ' Reset for each hour so a flag set for an earlier hour does not carry over to this
            ' one.
            canMove = 0
            ' The pair is tried only when hour and hour+1 give the same group index, so the two
            ' periods of the block are not split across two groups.
            If ScheduleData.FindGroupIndex(hour) = ScheduleData.FindGroupIndex(hour + 1) Then
                ' courseIndex must be placeable in this section at hour itself before anything
                ' else is looked at.
                If IsSlotAvailable(hour, hour, sectionIndex, tag & " case2_senaryo7_aaa", courseIndex, "Şubenin bu saati uygun değil.") Then
                    ' A Keys value of 1 at hour+1 marks a single-period occupant, and only such a
                    ' lesson is moved in this pass; the code writes 2 for both periods of a pair,
                    ' and those are left alone here.
                    If ScheduleData.Branches(sectionIndex).Keys(hour + 1) = 1 Then
                        ' Hours is compared as the teacher key: Teachers is indexed by it in
                        ' TryRescheduleScenarioTwo and CountDoubleBlocksOfTeacher matches it
                        ' against teacherId. If the occupant has the same teacher as courseIndex,
                        ' moving it frees that teacher at hour+1, so no teacher check is made.
                        If ScheduleData.Assignments(ScheduleData.Branches(sectionIndex).Weights(hour + 1)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                            canMove = -1
                        Else
                            ' Otherwise courseIndex's teacher has to pass the check at hour+1 on
                            ' its own.
                            If CheckTeacherConflict(hour + 1, hour + 1, courseIndex, tag & " case2_senaryo7_bbb", "Öğretmenin bu saati uygun değil.") Then
                                canMove = -1
                            End If
                        End If
                        If canMove Then
                            ' Weights gives the course index held in a slot and Steps the code
                            ' stored with it; the code is kept so the moved lesson is written back
                            ' with its own value.
                            movedCourse = ScheduleData.Branches(sectionIndex).Weights(hour + 1)
                            movedCode = ScheduleData.Branches(sectionIndex).Steps(hour + 1)
                            ' Search for a new period for the occupant; hour is excluded because
                            ' courseIndex will take it.
                            For targetHour = 0 To ScheduleData.Week.Count - 1
                                If Not targetHour = hour Then
                                    ' The occupant must fit both the section and its own teacher
                                    ' at targetHour.
                                    If IsSlotAvailable(targetHour, targetHour, sectionIndex, tag & " case2_senaryo7_ccc", movedCourse, "Şubenin bu saati uygun değil.") Then
                                        If CheckTeacherConflict(targetHour, targetHour, movedCourse, tag & " case2_senaryo7_ddd", "Öğretmenin bu saati uygun değil.") Then
                                            ' Every section, sectionIndex included, is scanned for
                                            ' a single lesson at hour taught by courseIndex's
                                            ' teacher. That lesson is what keeps the teacher busy
                                            ' at hour, and it is the one traded away.
                                            For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
                                                If ScheduleData.Branches(otherSection).Keys(hour) = 1 Then
                                                    If ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(hour)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                                                        otherCourse = ScheduleData.Branches(otherSection).Weights(hour)
                                                        otherCode = ScheduleData.Branches(otherSection).Steps(hour)
                                                        ' swapHour is a period in that section whose lesson
                                                        ' will change places with otherCourse; targetHour is
                                                        ' excluded.
                                                        For swapHour = 0 To ScheduleData.Week.Count - 1
                                                            If Not swapHour = targetHour Then
                                                                If ScheduleData.Branches(otherSection).Keys(swapHour) = 1 Then
                                                                    ' Locked periods in the other section are never
                                                                    ' picked as swap partners in this pass.
                                                                    If Not ScheduleData.Branches(otherSection).Locks(swapHour) Then
                                                                        ' The swap partner must have a different teacher
                                                                        ' from otherCourse, so the trade moves courseIndex's
                                                                        ' teacher away from hour.
                                                                        If Not ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(swapHour)).Hours = ScheduleData.Assignments(otherCourse).Hours Then
                                                                            swapCourse = ScheduleData.Branches(otherSection).Weights(swapHour)
                                                                            swapCode = ScheduleData.Branches(otherSection).Steps(swapHour)
                                                                            ' teacherFree records whether otherCourse's teacher
                                                                            ' may take swapHour.
                                                                            teacherFree = 0
                                                                            ' Both branches run the same check for otherCourse's
                                                                            ' teacher at swapHour. The second branch, used when
                                                                            ' movedCourse and otherCourse share a teacher who is
                                                                            ' being placed at targetHour, also requires swapHour
                                                                            ' to differ from targetHour.
                                                                            If Not ScheduleData.Assignments(movedCourse).Hours = ScheduleData.Assignments(otherCourse).Hours Then
                                                                                If CheckTeacherConflict(swapHour, swapHour, otherCourse, tag & " case2_senaryo7_sss", "Öğretmenin bu saati uygun değil.") Then teacherFree = -1
                                                                            Else
                                                                                If Not targetHour = swapHour Then
                                                                                    If CheckTeacherConflict(swapHour, swapHour, otherCourse, tag & " case2_senaryo7_eees", "Öğretmenin bu saati uygun değil.") Then teacherFree = -1
                                                                                End If
                                                                            End If
                                                                            If teacherFree Then
                                                                                ' canSwap records whether swapCourse may take hour
                                                                                ' in the other section.
                                                                                Dim canSwap As Boolean = False
                                                                                ' With different teachers for movedCourse and
                                                                                ' swapCourse, only swapCourse's teacher is checked
                                                                                ' at hour. With the same teacher, courseIndex's
                                                                                ' teacher must also pass over the whole pair hour to
                                                                                ' hour+1.
                                                                                If Not ScheduleData.Assignments(movedCourse).Hours = ScheduleData.Assignments(swapCourse).Hours Then
                                                                                    If CheckTeacherConflict(hour, hour, swapCourse, tag & " case2_senaryo7_fff", "Öğretmenin bu saati uygun değil.") Then canSwap = True
                                                                                Else
                                                                                    If Not targetHour = hour Then
                                                                                        If CheckTeacherConflict(hour, hour, swapCourse, tag & " case2_senaryo7_fff", "Öğretmenin bu saati uygun değil.") Then
                                                                                            If CheckTeacherConflict(hour, hour + 1, courseIndex, tag & " case2_senaryo7_fffertw", "Öğretmenin bu saati uygun değil.") Then canSwap = True
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                                ' Commit. All three old slots are cleared before
                                                                                ' anything is written, so for example swapCourse is
                                                                                ' written to hour only after otherCourse has been
                                                                                ' removed from that slot.
                                                                                If canSwap Then
                                                                                    ResetSlot(hour + 1, sectionIndex, movedCourse, tag & " case2_senaryo7_ggg", True)
                                                                                    ResetSlot(hour, otherSection, otherCourse, tag & " case2_senaryo7_hhh", True)
                                                                                    ResetSlot(swapHour, otherSection, swapCourse, tag & " case2_senaryo7_iii", True)
                                                                                    ' The occupant goes to targetHour, otherCourse to
                                                                                    ' swapHour and swapCourse to hour of the other
                                                                                    ' section, each with value 1 and its saved code; in
                                                                                    ' this pass the Aliases value of the destination
                                                                                    ' period is passed as the sixth argument.
                                                                                    AppState(targetHour, sectionIndex, movedCourse, 1, True, ScheduleData.Branches(sectionIndex).Aliases(targetHour), tag & " case2_senaryo7_jjj", movedCode)
                                                                                    AppState(swapHour, otherSection, otherCourse, 1, True, ScheduleData.Branches(otherSection).Aliases(swapHour), tag & " case2_senaryo7_kkk", otherCode)
                                                                                    AppState(hour, otherSection, swapCourse, 1, True, ScheduleData.Branches(otherSection).Aliases(hour), tag & " case2_senaryo7_lll", swapCode)
                                                                                    ' courseIndex is written over hour and hour+1 with
                                                                                    ' value 2; the True/False argument tells the first
                                                                                    ' period of the pair from the second.
                                                                                    AppState(hour, sectionIndex, courseIndex, 2, True, ScheduleData.Branches(sectionIndex).Aliases(hour), tag & " case2_senaryo7_mmm", slotCode)
                                                                                    AppState(hour + 1, sectionIndex, courseIndex, 2, False, ScheduleData.Branches(sectionIndex).Aliases(hour + 1), tag & " case2_senaryo7_nnn", slotCode)
                                                                                    ' The first arrangement that passes every check ends
                                                                                    ' the search; no later candidates are tried.
                                                                                    TryRescheduleScenarioSeven = True
                                                                                    Exit Function
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Next
        ' Second pass, the mirror of the first: hour+1 is the free half and the lesson at hour
        ' must make room; the clashing lesson in a section is looked for at hour+1.
        For hour = 0 To ScheduleData.Week.Count - 1
            canMove = 0
            If ScheduleData.FindGroupIndex(hour) = ScheduleData.FindGroupIndex(hour + 1) Then
                ' courseIndex must be placeable in this section at hour+1.
                If IsSlotAvailable(hour + 1, hour + 1, sectionIndex, tag & " case2_senaryo7_ooo", courseIndex, "Şubenin bu saati uygun değil.") Then
                    If ScheduleData.Branches(sectionIndex).Keys(hour) = 1 Then
                        ' canMove becomes -1 if the occupant at hour shares courseIndex's teacher,
                        ' or if courseIndex's teacher passes the check at hour; either is enough.
                        If ScheduleData.Assignments(ScheduleData.Branches(sectionIndex).Weights(hour)).Hours = ScheduleData.Assignments(courseIndex).Hours Then canMove = -1
                        If CheckTeacherConflict(hour, hour, courseIndex, tag & " case2_senaryo7_ööö", "Öğretmenin bu saati uygun değil.") Then canMove = -1
                        If canMove Then
                            movedCourse = ScheduleData.Branches(sectionIndex).Weights(hour)
                            movedCode = ScheduleData.Branches(sectionIndex).Steps(hour)
                            For targetHour = 0 To ScheduleData.Week.Count - 1
                                ' targetHour excludes hour+1, which courseIndex will take.
                                If Not targetHour = hour + 1 Then
                                    If IsSlotAvailable(targetHour, targetHour, sectionIndex, tag & " case2_senaryo7_ppp", movedCourse, "Şubenin bu saati uygun değil.") Then
                                        If CheckTeacherConflict(targetHour, targetHour, movedCourse, tag & " case2_senaryo7_rrr", "Öğretmenin bu saati uygun değil.") Then
                                            For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
                                                ' A single lesson at hour+1 taught by courseIndex's
                                                ' teacher is what blocks that teacher there in this
                                                ' pass.
                                                If ScheduleData.Branches(otherSection).Keys(hour + 1) = 1 Then
                                                    If ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(hour + 1)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                                                        otherCourse = ScheduleData.Branches(otherSection).Weights(hour + 1)
                                                        otherCode = ScheduleData.Branches(otherSection).Steps(hour + 1)
                                                        For swapHour = 0 To ScheduleData.Week.Count - 1
                                                            If Not swapHour = targetHour Then
                                                                If ScheduleData.Branches(otherSection).Keys(swapHour) = 1 Then
                                                                    ' The swap partner must again have a teacher
                                                                    ' different from otherCourse's.
                                                                    If Not ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(swapHour)).Hours = ScheduleData.Assignments(otherCourse).Hours Then
                                                                        swapCourse = ScheduleData.Branches(otherSection).Weights(swapHour)
                                                                        swapCode = ScheduleData.Branches(otherSection).Steps(swapHour)
                                                                        teacherFree = 0
                                                                        If Not ScheduleData.Assignments(movedCourse).Hours = ScheduleData.Assignments(otherCourse).Hours Then
                                                                            If CheckTeacherConflict(swapHour, swapHour, otherCourse, tag & " case2_senaryo7_sss", "Öğretmenin bu saati uygun değil.") Then teacherFree = -1
                                                                        Else
                                                                            If Not targetHour = swapHour Then
                                                                                If CheckTeacherConflict(swapHour, swapHour, otherCourse, tag & " case2_senaryo7_sss", "Öğretmenin bu saati uygun değil.") Then teacherFree = -1
                                                                            End If
                                                                        End If
                                                                        If teacherFree Then
                                                                            Dim canSwap As Boolean = False
                                                                            ' With different teachers for movedCourse and
                                                                            ' swapCourse, swapCourse's teacher must pass at
                                                                            ' hour+1, where it will land, and courseIndex's
                                                                            ' teacher over the whole pair.
                                                                            If Not ScheduleData.Assignments(movedCourse).Hours = ScheduleData.Assignments(swapCourse).Hours Then
                                                                                If CheckTeacherConflict(hour + 1, hour + 1, swapCourse, tag & " case2_senaryo7_ttt", "Öğretmenin bu saati uygun değil.") Then
                                                                                    If CheckTeacherConflict(hour, hour + 1, courseIndex, tag & " case2_senaryo7_sss_dfga", "Öğretmenin bu saati uygun değil.") Then canSwap = True
                                                                                End If
                                                                            Else
                                                                                If Not targetHour = hour Then
                                                                                    If Not ScheduleData.Assignments(movedCourse).Hours = ScheduleData.Assignments(swapCourse).Hours Then canSwap = True
                                                                                End If
                                                                            End If
                                                                            If canSwap Then
                                                                                ' Commit for this pass: the occupant is cleared from
                                                                                ' hour, otherCourse from hour+1 of the other section
                                                                                ' and swapCourse from swapHour, before any slot is
                                                                                ' rewritten.
                                                                                ResetSlot(hour, sectionIndex, movedCourse, tag & " case2_senaryo7_uuu", True)
                                                                                ResetSlot(hour + 1, otherSection, otherCourse, tag & " case2_senaryo7_üüü", True)
                                                                                ResetSlot(swapHour, otherSection, swapCourse, tag & " case2_senaryo7_vhvv", True)
                                                                                ' In this pass the sixth argument is the Locks value
                                                                                ' of the destination period converted to text,
                                                                                ' rather than the Aliases value the first pass uses.
                                                                                AppState(targetHour, sectionIndex, movedCourse, 1, True, CStr(ScheduleData.Branches(sectionIndex).Locks(targetHour)), tag & " case2_senaryo7_yyy", movedCode)
                                                                                AppState(swapHour, otherSection, otherCourse, 1, True, CStr(ScheduleData.Branches(otherSection).Locks(swapHour)), tag & " case2_senaryo7_zzz", otherCode)
                                                                                AppState(hour + 1, otherSection, swapCourse, 1, True, CStr(ScheduleData.Branches(otherSection).Locks(hour + 1)), tag & " case2_senaryo7_qqq", swapCode)
                                                                                ' courseIndex is written over hour and hour+1 with
                                                                                ' value 2 and slotCode, as in the first pass.
                                                                                AppState(hour, sectionIndex, courseIndex, 2, True, CStr(ScheduleData.Branches(sectionIndex).Locks(hour)), tag & " case2_senaryo7_www", slotCode)
                                                                                AppState(hour + 1, sectionIndex, courseIndex, 2, False, CStr(ScheduleData.Branches(sectionIndex).Locks(hour + 1)), tag & " case2_senaryo7_xxx", slotCode)
                                                                                TryRescheduleScenarioSeven = True
                                                                                Exit Function
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Same goal and two-pass shape as TryRescheduleScenarioSeven, with three differences: only
    ''' sections other than sectionIndex are searched for the clashing lesson, that lesson is looked
    ''' for at the occupied period of the pair rather than the free one, and the labels carry no
    ''' random prefix. Returns True after the first committed arrangement, otherwise False.
    ''' </summary>
    Public Function TryRescheduleScenarioEight(ByVal sectionIndex As Integer, ByVal courseIndex As Integer, ByVal slotCode As Integer) As Boolean
        TryRescheduleScenarioEight = False
        Dim otherCourse, movedCourse, swapHour, hour, targetHour, otherSection, swapCourse, movedCode, otherCode, swapCode As Integer
        ' canMove is a Boolean here, not the -1/0 Integer flag used in TryRescheduleScenarioSeven.
        Dim canMove As Boolean
        For hour = 0 To ScheduleData.Week.Count - 1
            canMove = False
            ' As in scenario seven, hour and hour+1 must give the same group index.
            If ScheduleData.FindGroupIndex(hour) = ScheduleData.FindGroupIndex(hour + 1) Then
                ' First pass: hour is free for courseIndex and hour+1 must hold a single lesson.
                If IsSlotAvailable(hour, hour, sectionIndex, "case2_senaryo8_aaa", courseIndex, "Şubenin bu saati uygun değil.") Then
                    If ScheduleData.Branches(sectionIndex).Keys(hour + 1) = 1 Then
                        ' If the occupant shares courseIndex's teacher, a check at hour alone is
                        ' enough to allow the move.
                        If ScheduleData.Assignments(ScheduleData.Branches(sectionIndex).Weights(hour + 1)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                            If CheckTeacherConflict(hour, hour, courseIndex, "case2_senaryo8_bbb", "Öğretmenin bu saati uygun değil.") Then canMove = True
                        End If
                        ' Otherwise, and in any case, a passing check for courseIndex's teacher
                        ' over hour to hour+1 also allows it.
                        If CheckTeacherConflict(hour, hour + 1, courseIndex, "case2_senaryo8_ccc", "Öğretmenin bu saati uygun değil.") Then canMove = True
                        If canMove Then
                            movedCourse = ScheduleData.Branches(sectionIndex).Weights(hour + 1)
                            movedCode = ScheduleData.Branches(sectionIndex).Steps(hour + 1)
                            ' targetHour excludes hour, which courseIndex will take.
                            For targetHour = 0 To ScheduleData.Week.Count - 1
                                If Not targetHour = hour Then
                                    If IsSlotAvailable(targetHour, targetHour, sectionIndex, "case2_senaryo8_ddd", movedCourse, "Şubenin bu saati uygun değil.") Then
                                        If CheckTeacherConflict(targetHour, targetHour, movedCourse, "case2_senaryo8_eee", "Öğretmenin bu saati uygun değil.") Then
                                            For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
                                                ' The section being filled is not searched for the
                                                ' clashing lesson.
                                                If Not otherSection = sectionIndex Then
                                                    If ScheduleData.Branches(otherSection).Keys(hour + 1) = 1 Then
                                                        ' A locked lesson at hour+1 in the other section is
                                                        ' not moved.
                                                        If Not ScheduleData.Branches(otherSection).Locks(hour + 1) Then
                                                            ' The lesson at hour+1 must belong to courseIndex's
                                                            ' teacher for it to be traded away.
                                                            If ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(hour + 1)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                                                                otherCourse = ScheduleData.Branches(otherSection).Weights(hour + 1)
                                                                otherCode = ScheduleData.Branches(otherSection).Steps(hour + 1)
                                                                ' Unlike scenario seven, swapHour is not required to
                                                                ' differ from targetHour.
                                                                For swapHour = 0 To ScheduleData.Week.Count - 1
                                                                    If ScheduleData.Branches(otherSection).Keys(swapHour) = 1 Then
                                                                        ' The swap partner must have a different teacher
                                                                        ' from otherCourse.
                                                                        If Not ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(swapHour)).Hours = ScheduleData.Assignments(otherCourse).Hours Then
                                                                            swapCourse = ScheduleData.Branches(otherSection).Weights(swapHour)
                                                                            swapCode = ScheduleData.Branches(otherSection).Steps(swapHour)
                                                                            ' otherCourse's teacher must pass at swapHour, and
                                                                            ' swapCourse's teacher at hour+1, where each will
                                                                            ' land.
                                                                            If CheckTeacherConflict(swapHour, swapHour, otherCourse, "case2_senaryo8_fff", "Öğretmenin bu saati uygun değil.") Then
                                                                                If CheckTeacherConflict(hour + 1, hour + 1, swapCourse, "case2_senaryo8_ggg", "Öğretmenin bu saati uygun değil.") Then
                                                                                    ' Commit: the occupant is cleared from hour+1 of
                                                                                    ' this section, otherCourse from hour+1 of the other
                                                                                    ' section and swapCourse from swapHour, before the
                                                                                    ' three lessons are rewritten in their new places.
                                                                                    ResetSlot(hour + 1, sectionIndex, movedCourse, "case2_senaryo8_hhh", True)
                                                                                    ResetSlot(hour + 1, otherSection, otherCourse, "case2_senaryo8_iii", True)
                                                                                    ResetSlot(swapHour, otherSection, swapCourse, "case2_senaryo8_jjj", True)
                                                                                    AppState(targetHour, sectionIndex, movedCourse, 1, True, CStr(ScheduleData.Branches(sectionIndex).Locks(targetHour)), "case2_senaryo8_kkk", movedCode)
                                                                                    AppState(swapHour, otherSection, otherCourse, 1, True, CStr(ScheduleData.Branches(otherSection).Locks(swapHour)), "case2_senaryo8_lll", otherCode)
                                                                                    AppState(hour + 1, otherSection, swapCourse, 1, True, CStr(ScheduleData.Branches(otherSection).Locks(hour)), "case2_senaryo8_mmm", swapCode)
                                                                                    ' courseIndex is then written over hour and hour+1
                                                                                    ' with value 2 and slotCode.
                                                                                    AppState(hour, sectionIndex, courseIndex, 2, True, CStr(ScheduleData.Branches(sectionIndex).Locks(hour)), "case2_senaryo8_nnn", slotCode)
                                                                                    AppState(hour + 1, sectionIndex, courseIndex, 2, False, CStr(ScheduleData.Branches(sectionIndex).Locks(hour + 1)), "case2_senaryo8_ooo", slotCode)
                                                                                    TryRescheduleScenarioEight = True
                                                                                    Exit Function
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Next
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Next
        ' Second pass: hour+1 is free and the lesson at hour must make room; the clashing lesson
        ' in another section is looked for at hour.
        For hour = 0 To ScheduleData.Week.Count - 1
            canMove = False
            If ScheduleData.FindGroupIndex(hour) = ScheduleData.FindGroupIndex(hour + 1) Then
                If IsSlotAvailable(hour + 1, hour + 1, sectionIndex, "case2_senaryo8_ööö", courseIndex, "Şubenin bu saati uygun değil.") Then
                    If ScheduleData.Branches(sectionIndex).Keys(hour) = 1 Then
                        ' canMove is True if the occupant shares courseIndex's teacher and that
                        ' teacher passes at hour+1, or if the check at hour+1 passes on its own.
                        If ScheduleData.Assignments(ScheduleData.Branches(sectionIndex).Weights(hour)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                            If CheckTeacherConflict(hour + 1, hour + 1, courseIndex, "case2_senaryo8_ppp", "Öğretmenin bu saati uygun değil.") Then canMove = True
                        End If
                        If CheckTeacherConflict(hour + 1, hour + 1, courseIndex, "case2_senaryo8_rrr", "Öğretmenin bu saati uygun değil.") Then canMove = True
                        If canMove Then
                            movedCourse = ScheduleData.Branches(sectionIndex).Weights(hour)
                            movedCode = ScheduleData.Branches(sectionIndex).Steps(hour)
                            For targetHour = 0 To ScheduleData.Week.Count - 1
                                ' targetHour excludes hour+1, which courseIndex will take.
                                If Not targetHour = hour + 1 Then
                                    If IsSlotAvailable(targetHour, targetHour, sectionIndex, "case2_senaryo8_sss", movedCourse, "Şubenin bu saati uygun değil.") Then
                                        If CheckTeacherConflict(targetHour, targetHour, movedCourse, "case2_senaryo8_ttt", "Öğretmenin bu saati uygun değil.") Then
                                            For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
                                                If Not otherSection = sectionIndex Then
                                                    ' In this pass there is no lock test on the other
                                                    ' section's lesson at hour.
                                                    If ScheduleData.Branches(otherSection).Keys(hour) = 1 Then
                                                        If ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(hour)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                                                            otherCourse = ScheduleData.Branches(otherSection).Weights(hour)
                                                            otherCode = ScheduleData.Branches(otherSection).Steps(hour)
                                                            For swapHour = 0 To ScheduleData.Week.Count - 1
                                                                If ScheduleData.Branches(otherSection).Keys(swapHour) = 1 Then
                                                                    ' The course at hour in the other section is
                                                                    ' otherCourse, so this asks for a swap partner with
                                                                    ' a different teacher from it.
                                                                    If Not ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(swapHour)).Hours = ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(hour)).Hours Then
                                                                        swapCourse = ScheduleData.Branches(otherSection).Weights(swapHour)
                                                                        swapCode = ScheduleData.Branches(otherSection).Steps(swapHour)
                                                                        ' Three checks must pass: otherCourse's teacher at
                                                                        ' swapHour, swapCourse's teacher at hour, and
                                                                        ' courseIndex's teacher over the whole pair.
                                                                        If CheckTeacherConflict(swapHour, swapHour, otherCourse, "case2_senaryo8_uuu", "Öğretmenin bu saati uygun değil.") Then
                                                                            If CheckTeacherConflict(hour, hour, swapCourse, "case2_senaryo8_üüü", "Öğretmenin bu saati uygun değil.") Then
                                                                                If CheckTeacherConflict(hour, hour + 1, courseIndex, "case2_senaryo8_üüükela", "Öğretmenin bu saati uygun değil.") Then
                                                                                    ' Commit: clears the occupant and otherCourse from
                                                                                    ' hour in their sections and swapCourse from
                                                                                    ' swapHour, then rewrites all of them.
                                                                                    ResetSlot(hour, sectionIndex, movedCourse, "case2_senaryo8_vvv", True)
                                                                                    ResetSlot(hour, otherSection, otherCourse, "case2_senaryo8_yyy", True)
                                                                                    ResetSlot(swapHour, otherSection, swapCourse, "case2_senaryo8_zzz", True)
                                                                                    AppState(targetHour, sectionIndex, movedCourse, 1, True, CStr(ScheduleData.Branches(sectionIndex).Locks(targetHour)), "case2_senaryo8_xxx", movedCode)
                                                                                    AppState(swapHour, otherSection, otherCourse, 1, True, CStr(ScheduleData.Branches(otherSection).Locks(swapHour)), "case2_senaryo8_www", otherCode)
                                                                                    ' swapCourse takes hour in the other section, the
                                                                                    ' period otherCourse has just left.
                                                                                    AppState(hour, otherSection, swapCourse, 1, True, CStr(ScheduleData.Branches(otherSection).Locks(hour + 1)), "case2_senaryo8_qqq", swapCode)
                                                                                    AppState(hour, sectionIndex, courseIndex, 2, True, CStr(ScheduleData.Branches(sectionIndex).Locks(hour)), "case2_senaryo8_asd", slotCode)
                                                                                    AppState(hour + 1, sectionIndex, courseIndex, 2, False, CStr(ScheduleData.Branches(sectionIndex).Locks(hour + 1)), "case2_senaryo8_zxc", slotCode)
                                                                                    TryRescheduleScenarioEight = True
                                                                                    Exit Function
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Adds up, over every course whose teacher (e) equals teacherId and every section that course
    ''' is marked for, the periods whose Flags value is 2. A slot counts once for each course and
    ''' section row that marks it. For example, two marked periods in one section and one in another
    ''' give 3.
    ''' </summary>
    Public Function CountDoubleBlocksOfTeacher(ByVal teacherId As Integer) As Integer
        Dim sectionIdx, courseIdx, groupIndex, periodIdx As Integer
        CountDoubleBlocksOfTeacher = 0
        ' Plan.AssignmentCount bounds the course list and Plan.BranchCount the section list. The other methods use the
        ' same bounds.
        For courseIdx = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(courseIdx).Hours = teacherId Then
                ' Row picks the Courses entry whose per-section rows are read below.
                groupIndex = ScheduleData.Assignments(courseIdx).Row
                For sectionIdx = 0 To ScheduleData.Plan.BranchCount - 1
                    If ScheduleData.Assignments(courseIdx).Hides(sectionIdx) Then
                        ' The section's e value minus Plan.Version picks the row in the course's
                        ' Courses entry. Rows with f of zero or less are skipped.
                        If ScheduleData.Courses(groupIndex).Starts(ScheduleData.Branches(sectionIdx).Kind - ScheduleData.Plan.Version) > 0 Then
                            ' Only periods 0 to 9 are read, whatever Week.Count holds.
                            For periodIdx = 0 To 9
                                If ScheduleData.Courses(groupIndex).Days(ScheduleData.Branches(sectionIdx).Kind - ScheduleData.Plan.Version).Flags(periodIdx) = 2 Then
                                    ' Each matching period adds one; a teacher with no matching
                                    ' course, or with no periods marked 2, gives 0.
                                    CountDoubleBlocksOfTeacher += 1
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Places courseIndex as a single period (value 1) at some hour of sectionIndex by moving a
    ''' two-period block of the same teacher in any section to another pair of periods. The
    ''' parameters come course first, then section, unlike the scenario seven and eight routines.
    ''' Returns True after the first move that passes every check, otherwise False.
    ''' </summary>
    Public Function TryRescheduleScenarioTwo(ByVal courseIndex As Integer, ByVal sectionIndex As Integer, ByVal slotCode As Integer) As Boolean
        TryRescheduleScenarioTwo = False
        Dim isFirstHalf, otherCourse, newHour, hour, otherSection, otherCode As Integer
        Dim teacherName As String = ScheduleData.Teachers(ScheduleData.Assignments(courseIndex).Hours).Subject
        ' Only hours where the section accepts courseIndex are tried.
        For hour = 0 To ScheduleData.Week.Count - 1
            If IsSlotAvailable(hour, hour, sectionIndex, "case1_senaryo2_qqq", courseIndex, "Şubenin bu saati uygun değil.") Then
                For otherSection = 0 To ScheduleData.Plan.BranchCount - 1
                    ' A Keys value of 2 marks a period of a two-period block; AppState writes 2
                    ' for both periods of a pair.
                    If ScheduleData.Branches(otherSection).Keys(hour) = 2 Then
                        ' The block must belong to courseIndex's teacher, since that teacher is
                        ' what the move sets free at hour.
                        If ScheduleData.Assignments(ScheduleData.Branches(otherSection).Weights(hour)).Hours = ScheduleData.Assignments(courseIndex).Hours Then
                            otherCourse = ScheduleData.Branches(otherSection).Weights(hour)
                            ' The block's stored code is kept so it is rewritten unchanged at its
                            ' new place.
                            otherCode = ScheduleData.Branches(otherSection).Steps(hour)
                            ' BlockStarts tells which half of the block sits at hour. If it is set, hour
                            ' is the first half and the block covers hour and hour+1. If not, the
                            ' block covers hour-1 and hour.
                            If ScheduleData.Branches(otherSection).BlockStarts(hour) Then
                                isFirstHalf = -1
                            Else
                                isFirstHalf = 0
                            End If
                            ' newHour stops at Week.Count minus 2 so that newHour+1 stays inside
                            ' the week; with 8 periods it runs from 0 to 6.
                            For newHour = 0 To ScheduleData.Week.Count - 2
                                ' The other section must accept the block over the whole new pair.
                                If IsSlotAvailable(newHour, newHour + 1, otherSection, "case1_senaryo2_www", otherCourse, "Şubenin bu saati uygun değil.") Then
                                    ' The teacher check uses courseIndex because its teacher is
                                    ' the block's teacher; it must pass over both new periods.
                                    If CheckTeacherConflict(newHour, newHour + 1, courseIndex, "case1_senaryo2", "Öğretmenin bu saati uygun değil.") Then
                                        ' The block's first half is at hour, so hour and hour+1
                                        ' are cleared before the block is rewritten at newHour and
                                        ' newHour+1.
                                        If isFirstHalf = -1 Then
                                            ResetSlot(hour, otherSection, otherCourse, "case1_senaryo2_fff", False)
                                            ResetSlot(hour + 1, otherSection, otherCourse, "case1_senaryo2_ggg", True)
                                            AppState(newHour, otherSection, otherCourse, 2, True, CStr(ScheduleData.Branches(otherSection).Locks(newHour)), "case1_senaryo2_hhh", otherCode)
                                            AppState(newHour + 1, otherSection, otherCourse, 2, False, CStr(ScheduleData.Branches(otherSection).Locks(newHour + 1)), "case1_senaryo2_iii", otherCode)
                                            ' courseIndex goes into the freed hour with value 1
                                            ' and slotCode, after the block has been written to
                                            ' its new pair.
                                            AppState(hour, sectionIndex, courseIndex, 1, True, CStr(ScheduleData.Branches(sectionIndex).Locks(hour)), "case1_senaryo2_jjj", slotCode)
                                            TryRescheduleScenarioTwo = True
                                            Exit Function
                                        End If
                                        ' The block's second half is at hour: with a block in
                                        ' periods 3 and 4 found at hour 4, periods 3 and 4 are
                                        ' cleared.
                                        If isFirstHalf = 0 Then
                                            ResetSlot(hour - 1, otherSection, otherCourse, "case1_senaryo2_aaa", False)
                                            ResetSlot(hour, otherSection, otherCourse, "case1_senaryo2_bbb", True)
                                            AppState(newHour, otherSection, otherCourse, 2, True, CStr(ScheduleData.Branches(otherSection).Locks(newHour)), "case1_senaryo2_ccc", otherCode)
                                            AppState(newHour + 1, otherSection, otherCourse, 2, False, CStr(ScheduleData.Branches(otherSection).Locks(newHour + 1)), "case1_senaryo2_ddd", otherCode)
                                            AppState(hour, sectionIndex, courseIndex, 1, True, CStr(ScheduleData.Branches(sectionIndex).Locks(hour)), "case1_senaryo2_eee", slotCode)
                                            TryRescheduleScenarioTwo = True
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
    End Function
End Class
