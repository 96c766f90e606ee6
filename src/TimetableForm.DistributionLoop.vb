Partial Friend Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' Builds a timetable by repeated randomized attempts. When a is True and a distribution
    ''' already exists, the user is asked before it is overwritten. When b is "main", the best
    ''' conflict score is reset and the dn and df controls are enabled. The method checks the loaded
    ''' data, sets the scoring weights, runs the validators and then places lessons in order of a
    ''' falling target score. The labels control the flow: kk1 starts a new attempt, kk3 re-enters
    ''' the checks after confirmation, kk8 asks about overwriting, kk9 skips to the end and kk4 is
    ''' the single exit.
    ''' </summary>
    Private Sub RunDistribution(ByVal a As Boolean, ByVal b As String)

        Dim i, j As Integer
        Dim k As Integer
        Dim grp As Short
        Dim tmp As Long
        Dim tmp1, tmp2, tmp3, tmp4, tmp5, tmp6 As Integer
        Dim brz As Integer
        Dim brq As Boolean
        Dim m, n, sayac As Integer
        Dim sb As Integer
        Dim sinir As Integer
        Dim bry As String
        Dim brt As Integer = 0
        Dim bru As Integer = 0
        Dim brv, brw As Boolean
        Dim brx As Short = 0
        Dim ok As MsgBoxResult
        Dim uc As Integer
        Dim p, o As Integer
        Dim ilkDers, ilkP As Integer
        Dim cevap As Short
        Dim m2 As Long
        Dim x3, x4, oran As Integer
        Dim y3, z9 As Integer
        Dim y4, yz As Short
        Dim yw As Integer
        Dim xz3 As Integer
        Dim refSayi As Integer
        Dim kotaA, kotaB As Integer
        Dim uhl, uhx, sira As Single
        Dim sonuc As Boolean
        Dim brs As Boolean

        ' Tracing starts switched off for the whole run, so the WriteLine calls on file number 112
        ' inside the placement cases run only if something turns the flag back on. The title text
        ' is a generated code with a .txt suffix.
        ScheduleData.IsTraceFileEnabled = False
        ScheduleData.TitleText = GenerateRandomCode(1) & ".txt"

        ' Run-wide counters and flags are reset here so that state left by a previous run does not
        ' leak into this one.
        ChainLength = 0
        ScheduleData.ConflictReportPending = False

        Counter10 = 0
        Counter11 = 0
        Flag13 = False
        Flag14 = False
        n = 0

        ' Nothing happens unless data is loaded. Otherwise the first entry of MessageTexts is
        ' shown and the method ends.
        brs = ScheduleData.IsLoaded
        If brs = True Then
            'en az birinin atanmış olması lazım
            brt = 0
            ' brt holds the number of lessons the last attempt placed, and bru is the best such
            ' count over all attempts. brx is the target score later attempts start from. bry is
            ' the default reason text handed to CheckQuota. brv and brw are one-shot flags for the
            ' first attempt and the first placement.
            bru = 0
            AttemptNumber = 0
            brx = 0
            bry = "Bilinmeyen sebepten."
            brv = True
            brw = True
            Counter15 = 0
            Counter5 = 0
            DebugAtomThreshold = 33333
            ShowStepDialogs = False
            ShowChainMessages = False
            IsInPlacementChain = False
            ' The checkbox options are copied into fields once, before any placement, so changing
            ' the boxes during the run has no effect on this run.
            OneCoursePerDay = OneCoursePerDayCheckBox.Checked
            KeepBlocksWithinDay = KeepBlocksWithinDayCheckBox.Checked
            ScheduleData.PlaySoundOnFinish = OptionCheckBox5.Checked

            ' A nonzero assignment count converts to True. With no assignments at all, the Else
            ' branch at the end reports that nothing was assigned.
            If ScheduleData.Plan.AssignmentCount Then
                ' Control jumps to the overwrite question at kk8 only when a distribution already
                ' exists and a is True. Either one being False goes straight to the checks at kk3.
                If Not (ScheduleData.IsDistributed = False Or a = False) Then
                    GoTo kk8
                End If
kk3:
                ' Answering No to the unassigned-lessons warning leaves through kk4 without
                ' changing anything.
                If SkipUnassignedWarning = False Then
                    'Çıkış oluşuyor
                    ok = MsgBox("Atanmamış dersler bulunmaktadır. (Atanmamış derslere Dağılım Dengesi sekmesinden bakılabilir.) Yine de devam etmek istiyor musunuz?", MsgBoxStyle.YesNo)
                    If ok = MsgBoxResult.No Then
                        GoTo kk4
                    End If
                End If
                'İkili ders öbeklerinde kısıtlama var mı kontrol edildi
                For tmp3 = 0 To ScheduleData.Plan.BranchCount - 1
                    ' A branch fails this check when it needs more double-hour blocks than it has
                    ' adjacent open slot pairs, because such blocks could never fit.
                    If CountDoubleHours(tmp3) > CountAdjacentSlots(tmp3) Then
                        MsgBox(ScheduleData.Branches(tmp3).Title & " şubesinin ikili ders öbekleri alanlarında daralma bulunmakta. Bu şubenin açık-kapalı saatlerini kontrol ediniz")
                        GoTo kk4
                    End If
                Next
                'Atanan öğretmenlerde sorun yok mu kontrol edildi
                For tmp3 = 0 To ScheduleData.Plan.TeacherCount - 1
                    ' A teacher fails this check when the lessons counted for them exceed their
                    ' open hours. Any single failure stops the whole run.
                    tmp6 = CountLessons(tmp3, 1)
                    tmp4 = CountOpenHoursOfTeacher(tmp3)
                    If tmp6 > tmp4 Then
                        MsgBox(ScheduleData.Teachers(tmp3).Subject & "  öğretmenine açık saat sayısından daha fazla ders atanmış. Bu öğretmenin açık-kapalı saatlerini kontrol ediniz.")
                        GoTo kk4
                    End If
                Next

                'Atanan şubelerde sorun yok mu kontrol edildi
                For tmp2 = 0 To ScheduleData.Plan.BranchCount - 1
                    tmp6 = 0
                    For tmp5 = 0 To ScheduleData.Plan.CourseCount - 1
                        tmp6 = tmp6 + ScheduleData.Courses(tmp5).Starts(ScheduleData.Branches(tmp2).Kind - ScheduleData.Plan.Version)
                    Next
                    tmp4 = 0
                    For tmp5 = 0 To ScheduleData.Week.Count - 1
                        If ScheduleData.Branches(tmp2).Active(tmp5) Then
                            tmp4 = tmp4 + 1
                        End If
                    Next
                    If tmp6 > tmp4 Then
                        MsgBox(ScheduleData.Branches(tmp2).Title & "  şubesine açık saat sayısından daha fazla ders atanmış.")
                        GoTo kk4
                    End If
                Next

                ' Randomize seeds the VB random generator so that attempts differ between runs.
                ' sinir is the placement count above which a failed placement also redraws the
                ' grid and shows a message.
                Randomize()
                MaxRandomTries = 40
                MaxChainLength = 350

                sinir = 300000

                If b = "main" Then
                    ScheduleData.BestConflictScore = 10000
                    TimetableForm.Instance.dn.Enabled = True
                    TimetableForm.Instance.df.Enabled = True
                End If

                brq = False

                ' The options from here to the weights below are stored in fields before any
                ' placement call in this method.
                ScheduleData.IsCheckingConflicts = CheckConflictsCheckBox.Checked
                UseCaseOneFallbacks = True
                UseCaseTwoScenarios = True
                UseExtraCaseOneFallbacks = False
                UseShiftLessonPair = False
                ScheduleData.IsCheckingConflicts = False

                ' These weights feed both the fixed StartingScore below and the per-lesson score
                ' m2 computed inside the placement loop.
                CourseBlocksWeight = 2 'ikili ders tutma önemli (her seferinde kazandıracak)
                TeacherLoadWeight = 7 'kontrolde gerçek değeri göstermez 10 iken
                TeacherOpenHoursWeight = 0
                DoubleBlockWeight = 12
                CourseHoursWeight = 8
                TeacherDoubleBlocksWeight = 12
                ' AreaCombo shows the teacher double-block weight.
                AreaCombo.Text = TeacherDoubleBlocksWeight
                ScoreDivisor = 1
                Counter33 = 0
                TeacherSlackWeight = 6
                BranchOpenHoursWeight = 9
                BranchDoubleHoursWeight = 18
                LessonHoursWeight = 3

                ' The weights are mirrored into the input boxes so the values in use are visible.
                ' The fifth box shows Counter31 rather than a weight.
                InputTextBox1.Text = CourseBlocksWeight
                InputTextBox2.Text = TeacherLoadWeight
                InputTextBox3.Text = TeacherOpenHoursWeight
                InputTextBox4.Text = DoubleBlockWeight
                InputTextBox5.Text = Counter31
                InputTextBox6.Text = CourseHoursWeight
                InputTextBox7.Text = TeacherDoubleBlocksWeight
                InputTextBox8.Text = BranchDoubleHoursWeight

                ' For every course, each of the four kind offsets 0 to 3 is scanned up to that
                ' course's Ends count. Each slot flagged 2 adds one to the Span of every branch
                ' with that kind offset. For example, flags 2,1,2 at offset 1 add 2 to each
                ' offset-1 branch.
                For grp = 0 To ScheduleData.Plan.CourseCount - 1
                    For tmp1 = 0 To 3
                        For tmp = 0 To ScheduleData.Courses(grp).Ends(tmp1) - 1
                            If ScheduleData.Courses(grp).Days(tmp1).Flags(tmp) = 2 Then
                                For sb = 0 To ScheduleData.Plan.BranchCount - 1
                                    If ScheduleData.Branches(sb).Kind - ScheduleData.Plan.Version = tmp1 Then
                                        ScheduleData.Branches(sb).Span = ScheduleData.Branches(sb).Span + 1
                                    End If
                                Next sb
                            End If
                        Next tmp
                    Next tmp1
                Next grp

                ' With the weights above, the result is 10+350-0+24+80+180-6-9+270+150 = 1049.
                ' That value becomes m, the target score the first attempt starts counting down
                ' from.
                StartingScore = 0
                StartingScore = StartingScore + CourseBlocksWeight * 5
                StartingScore = StartingScore + TeacherLoadWeight * 50
                StartingScore = StartingScore - TeacherOpenHoursWeight * 1
                StartingScore = StartingScore + DoubleBlockWeight * 2
                StartingScore = StartingScore + CourseHoursWeight * 10
                StartingScore = StartingScore + TeacherDoubleBlocksWeight * 15
                StartingScore = StartingScore - TeacherSlackWeight * 1
                StartingScore = StartingScore - 1 * BranchOpenHoursWeight
                StartingScore = StartingScore + BranchDoubleHoursWeight * 15
                StartingScore = StartingScore + LessonHoursWeight * 50
                'Öğretmenleri eşitlemek için yaptık
                Counter21 = 0
                ' With the weights above: -10+7+0+60+8+12-350-81+0 = -354. The division by
                ' ScoreDivisor 1 leaves -354.
                Counter21 = Counter21 - CourseBlocksWeight * 5
                Counter21 = Counter21 + TeacherLoadWeight * 1
                Counter21 = Counter21 + TeacherOpenHoursWeight * 1
                For sayac = 1 To 5
                    Counter21 = Counter21 + DoubleBlockWeight * 1
                Next sayac
                Counter21 = Counter21 + CourseHoursWeight * 1
                Counter21 = Counter21 + TeacherDoubleBlocksWeight * 1
                Counter21 = Counter21 - 350
                Counter21 = Counter21 - BranchOpenHoursWeight * BranchOpenHoursWeight
                Counter21 = Counter21 + BranchDoubleHoursWeight * 0
                Counter21 = Int(Counter21 / ScoreDivisor)

                ReplaceAttemptCount = 0

                ' Every validator must return True. Any False falls through the End Ifs to GoTo
                ' kk9 and ends the run quietly, leaving any messages to the validators themselves.
                If ValidateTeacherHours() Then
                    If ValidateBranchHours() Then
                        If IsAlwaysValid() Then
                            If ConfirmOverloadedHours() Then
                                If ValidateCourseOverlaps() Then
                                    If ValidateWeeklyHours() Then
                                        If ValidateDoubleLessons() Then
                                            ' Cells that are not locked are cleared first, so
                                            ' placement starts from only the fixed entries.
                                            ClearUnlockedCells()
                                            IncludeTeachersCheckBox.Checked = True
                                            ' The lesson-count check against active slots is
                                            ' repeated here after clearing, with its own message
                                            ' text. Any branch that fails still ends the run.
                                            For k = 0 To ScheduleData.Plan.BranchCount - 1
                                                tmp6 = 0
                                                For tmp5 = 0 To ScheduleData.Plan.CourseCount - 1
                                                    tmp6 = tmp6 + ScheduleData.Courses(tmp5).Starts(ScheduleData.Branches(k).Kind - ScheduleData.Plan.Version)
                                                Next
                                                tmp4 = 0
                                                For tmp5 = 0 To ScheduleData.Week.Count - 1
                                                    If ScheduleData.Branches(k).Active(tmp5) Then
                                                        tmp4 = tmp4 + 1
                                                    End If
                                                Next
                                                If tmp6 > tmp4 Then
                                                    MsgBox(ScheduleData.Branches(k).Title & "  şubesinin ders sayisi ile acik ders sayisi esit değil")
                                                    GoTo kk4
                                                End If
                                            Next

                                            ' After StartDistribution, the debug prompts are
                                            ' hidden and the progress flags are set. ilkDers, j
                                            ' and i are the starting assignment, slot and branch
                                            ' for the first sweep. ilkP = 3 is the first block
                                            ' size tried.
                                            StartDistribution()
                                            IsTraceLogEnabled = False
                                            Flag20 = True
                                            IsAborted = False
                                            Flag21 = False
                                            LessonLimitExceeded = False
                                            Flag23 = True
                                            Offset3 = 0
                                            HidePlacementPrompts = True
                                            HideSlotPrompt = True
                                            Flag17 = True
                                            Flag18 = True
                                            HideRelocationPrompts = True
                                            Flag28 = True
                                            ilkDers = 0
                                            ilkP = 3
                                            j = 0
                                            m = StartingScore
                                            i = 0

                                            Offset3 = Offset3 + 1

                                            AssignmentProgress.Value = 0

                                            ' The abort flag is read both before and after
                                            ' DoEvents. An abort raised before or during message
                                            ' pumping is then honoured before any more work is
                                            ' done. The same pattern repeats at every loop level
                                            ' below.
                                            If IsAborted = True Then GoTo kk4
                                            System.Windows.Forms.Application.DoEvents()
                                            If IsAborted = True Then GoTo kk4
' Each failed placement jumps back here and starts a whole new attempt. If the failed attempt
' placed more lessons than brt, the teacher, course and branch of assignment k and branch uc are
' recorded with block size p as the blocking lesson. On the first pass brz is 0, so nothing is
' recorded.
kk1:
                                            If brz > brt Then
                                                brt = brz
                                                BlockingLessonInfo.Code = ScheduleData.Teachers(ScheduleData.Assignments(k).Hours).Subject
                                                BlockingLessonInfo.Teacher = ScheduleData.Courses(ScheduleData.Assignments(k).Row).Subject
                                                BlockingLessonInfo.Name = ScheduleData.Branches(uc).Title
                                                BlockingLessonInfo.Credits = p
                                            End If
                                            brz = 0
                                            Counter19 = 0
                                            ' The timetable is reset before each attempt, so every
                                            ' attempt starts again from scratch rather than
                                            ' continuing.
                                            ResetTimetable(False, "")
                                            AttemptNumber = AttemptNumber + 1
                                            AttemptsLabel.Text = AttemptNumber & ".  deneme"

                                            uhl = 0.0#
                                            ' The count is stored under the new attempt number, so
                                            ' slot 1 always holds 0 and slot N holds the count of
                                            ' attempt N-1.
                                            AttemptPlacedCounts(AttemptNumber) = brt
                                            If brt > bru Then
                                                bru = brt
                                                SubtitleLabel.Text = bru
                                            End If
                                            brt = 0
                                            ' Summing slots 1..N and dividing by N-1 gives the
                                            ' mean over finished attempts. For example, slots
                                            ' 0,40,50 at attempt 3 give 90/2 = 45. At attempt 1
                                            ' the divisor would be 0, so the division is skipped
                                            ' and uhx keeps its earlier value.
                                            For sira = 1 To AttemptNumber
                                                uhl = uhl + AttemptPlacedCounts(sira)
                                            Next
                                            If AttemptNumber - 1 Then
                                                uhx = uhl / (AttemptNumber - 1)
                                            End If
                                            PendingCountLabel.Text = uhx 'ortalama

                                            Counter19 = Counter19 + 1

                                            If IsAborted Then GoTo kk4
                                            System.Windows.Forms.Application.DoEvents()
                                            If IsAborted Then GoTo kk4

                                            Counter1 = m
                                            ' Only the first attempt starts at the full
                                            ' StartingScore. Later attempts start at brx, which is
                                            ' one above the first score that matched, so the empty
                                            ' high targets are not swept again.
                                            If brv Then
                                                tmp = m
                                                ScheduleData.DistributionStatus = "Hazırlanılıyor..."
                                                InfoLabel1.Text = "Hazırlanılıyor..."
                                                brv = False
                                            Else
                                                tmp = brx
                                            End If

                                            ' Each pass of this loop is one sweep over all
                                            ' assignments at a single target score tmp. tmp drops
                                            ' by one per sweep. Lessons whose score m2 is higher
                                            ' are therefore placed earlier. The loop has no normal
                                            ' exit: it leaves only through GoTo kk1 or kk4.
                                            Do
                                                If IsAborted Then GoTo kk4
                                                System.Windows.Forms.Application.DoEvents()
                                                If IsAborted Then GoTo kk4

                                                k = ilkDers
                                                ' k walks the assignments from ilkDers to the last
                                                ' one. Assignments already marked Visible are
                                                ' skipped, since they are finished.
                                                Do
                                                    If IsAborted Then GoTo kk4
                                                    System.Windows.Forms.Application.DoEvents()
                                                    If IsAborted Then GoTo kk4

                                                    If ScheduleData.Assignments(k).Visible = False Then
                                                        uc = i
                                                        ' uc walks the branches starting from i. Only
                                                        ' branches for which assignment k has Hides set are
                                                        ' considered.
                                                        Do
                                                            If IsAborted Then GoTo kk4
                                                            System.Windows.Forms.Application.DoEvents()
                                                            If IsAborted Then GoTo kk4

                                                            ' The quota check receives the block size flag at
                                                            ' the current slot index o. A False result is what
                                                            ' allows placement to continue for this branch.
                                                            If ScheduleData.CheckQuota(kotaA, kotaB, uc, ScheduleData.Assignments(k).Row, ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o), bry) = False Then
                                                                If ScheduleData.Assignments(k).Hides(uc) = True Then

                                                                    p = ilkP
                                                                    ' p is the block size being looked for, counting
                                                                    ' down to 1. Flags equal to 3 can match on the first
                                                                    ' pass, but the Select below has cases only for 1
                                                                    ' and 2, so they are never placed.
                                                                    Do
                                                                        If IsAborted Then GoTo kk4
                                                                        System.Windows.Forms.Application.DoEvents()
                                                                        If IsAborted Then GoTo kk4

                                                                        o = j
                                                                        ' o runs from j up to and including Ends+1, so the
                                                                        ' course's Days flag array needs at least Ends+2
                                                                        ' entries.
                                                                        Do
                                                                            If IsAborted Then GoTo kk4
                                                                            System.Windows.Forms.Application.DoEvents()
                                                                            If IsAborted Then GoTo kk4

                                                                            ' The debug prompts are off for this run because
                                                                            ' their Hide flags were set above. When shown,
                                                                            ' answering Yes hides them for the rest of the run.
                                                                            If HideSlotPrompt = False Then
                                                                                cevap = MsgBox("kp   : " & p & "   k3 :  " & o & "   saatler(k3) :  " & ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o), MsgBoxStyle.YesNo)
                                                                            End If
                                                                            If cevap = vbYes Then HideSlotPrompt = True

                                                                            If HidePlacementPrompts = False Then
                                                                                cevap = MsgBox(" saatler(k3)   " & ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o) & "  şubeler_k1).hangi_5678-5  " & (ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version) & "  şubeler_k1).subenin_adi_zxc  " & ScheduleData.Branches(uc).Title, MsgBoxStyle.YesNo)
                                                                            End If
                                                                            If cevap = vbYes Then HidePlacementPrompts = True

                                                                            ' For one hard-coded teacher name, Counter7 is only
                                                                            ' copied into Counter6. The score below reads
                                                                            ' neither counter.
                                                                            If ScheduleData.Teachers(ScheduleData.Assignments(k).Hours).Subject = "Ayşe KARA" Then
                                                                                Counter6 = Counter7
                                                                            End If

                                                                            m2 = 0

                                                                            ' The first scoring terms are scaled by
                                                                            ' TeacherOpenHoursWeight, which is 0 in this run, so
                                                                            ' they add nothing. When x3 is 0 the division by x3
                                                                            ' is avoided.
                                                                            x4 = CountAdjacentTeacherSlots(ScheduleData.Assignments(k).Hours)
                                                                            x3 = CountDoubleBlocksOfTeacher(ScheduleData.Assignments(k).Hours)
                                                                            If x3 = 0 Then
                                                                                m2 = m2 - TeacherOpenHoursWeight * x4 / 1 - TeacherOpenHoursWeight
                                                                            Else
                                                                                m2 = m2 - (TeacherOpenHoursWeight * x4) / x3
                                                                            End If
                                                                            m2 = m2 + CourseBlocksWeight * ScheduleData.Courses(ScheduleData.Assignments(k).Row).Ends(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version)
                                                                            ' GetTotalHours(k) must be nonzero here. A zero
                                                                            ' quotient denominator would make the Integer
                                                                            ' conversion of oran overflow. oran is an Integer,
                                                                            ' so the ratio is rounded.
                                                                            m2 = m2 + TeacherLoadWeight * GetTotalHours(k)
                                                                            oran = CountOpenHoursOfTeacher(ScheduleData.Assignments(k).Hours) / GetTotalHours(k)
                                                                            m2 = m2 - TeacherOpenHoursWeight * oran

                                                                            y4 = 0
                                                                            ' y4 counts the slots of this course at the branch's
                                                                            ' kind offset that are flagged as double blocks (2).
                                                                            ' Each one raises the score.
                                                                            For yz = 0 To ScheduleData.Courses(ScheduleData.Assignments(k).Row).Ends(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version) - 1
                                                                                If ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(yz) = 2 Then
                                                                                    y4 = y4 + 1
                                                                                End If
                                                                            Next

                                                                            m2 = m2 + DoubleBlockWeight * y4

                                                                            ' m2 is a Long, so each fractional term is rounded
                                                                            ' when it is assigned. For example, 12*4/3 adds
                                                                            ' exactly 16.
                                                                            m2 = m2 + DoubleBlockWeight * ScheduleData.Courses(ScheduleData.Assignments(k).Row).Starts(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version) / ScheduleData.Courses(ScheduleData.Assignments(k).Row).Ends(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version)
                                                                            m2 = m2 + CourseHoursWeight * ScheduleData.Courses(ScheduleData.Assignments(k).Row).Starts(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version)
                                                                            m2 = m2 + TeacherDoubleBlocksWeight * CountDoubleBlocksOfTeacher(ScheduleData.Assignments(k).Hours)

                                                                            z9 = 0
                                                                            For yw = 0 To ScheduleData.Week.Count - 1
                                                                                If ScheduleData.Teachers(ScheduleData.Assignments(k).Hours).Flags(yw) Then
                                                                                    z9 = z9 + 1
                                                                                End If
                                                                            Next
                                                                            ' The teacher's flagged week slots divided by their
                                                                            ' lesson count lowers the score. For example, 30
                                                                            ' slots over 20 lessons times 6 subtracts 9.
                                                                            m2 = m2 - TeacherSlackWeight * (z9 / CountLessons(ScheduleData.Assignments(k).Hours, refSayi))
                                                                            m2 = m2 + CountDoubleHoursByte(uc) * BranchDoubleHoursWeight
                                                                            m2 = m2 + LessonHoursWeight * ScheduleData.Assignments(k).Column
                                                                            ' Worked example: Ends 3, total hours 20, y4 1,
                                                                            ' Starts 4, teacher blocks 2, slack term 9, branch
                                                                            ' doubles 0 and Column 4 give
                                                                            ' 6+140+12+16+32+24-9+0+12 = 233.
                                                                            m2 = Int(m2 / ScoreDivisor)

                                                                            y3 = 0
                                                                            For yw = 0 To ScheduleData.Week.Count - 1
                                                                                If ScheduleData.Branches(uc).Active(yw) Then
                                                                                    y3 = y3 + 1
                                                                                End If
                                                                            Next

                                                                            ' Single-hour slots subtract the branch's active
                                                                            ' slot count times 9, and double blocks subtract
                                                                            ' half that. With 35 active slots and a flag of 1,
                                                                            ' the 233 above drops to -82. That lesson is then
                                                                            ' placed when tmp has counted down to -82.
                                                                            If ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o) = 1 Then
                                                                                m2 = m2 - y3 * BranchOpenHoursWeight
                                                                            End If
                                                                            If ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o) = 2 Then
                                                                                m2 = m2 - (y3 * BranchOpenHoursWeight / 2)
                                                                            End If

                                                                            ' A placement is tried only when the lesson's score
                                                                            ' equals the current target and the slot's block
                                                                            ' size equals p. Both conditions are needed, so each
                                                                            ' lesson is handled at exactly one target score and
                                                                            ' one block size.
                                                                            If m2 = tmp And ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o) = p Then

                                                                                InfoLabel1.Text = ScheduleData.Teachers(ScheduleData.Assignments(k).Hours).Subject & "  " & ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o) & " saat " & ScheduleData.Courses(ScheduleData.Assignments(k).Row).Subject & " " & ScheduleData.Branches(uc).Title & " şubesine atanıyor."
                                                                                ' On the first match of the whole run, the status
                                                                                ' changes from preparing to distributing. brx is set
                                                                                ' to m2+1 as the start for later attempts.
                                                                                If brw = True Then
                                                                                    brw = False

                                                                                    ScheduleData.DistributionStatus = "Dağıtılıyor..."
                                                                                    InfoLabel1.Text = "Dağıtılıyor..."
                                                                                    brx = m2 + 1
                                                                                End If

                                                                                ' brz counts placements in the current attempt. It
                                                                                ' drives the progress bar and is the index into
                                                                                ' ClassRows, so ClassRows must hold more entries
                                                                                ' than the largest count reached.
                                                                                brz = brz + 1

                                                                                AssignmentProgress.Value = Math.Min(brz, AssignmentProgress.Maximum)
                                                                                If IsAborted Then GoTo kk4

                                                                                ' The class row at this index is closed, hidden and
                                                                                ' has its 50 Sunday flags cleared before the
                                                                                ' placement uses it.
                                                                                ScheduleData.ClassRows(brz).IsOpen = False
                                                                                ScheduleData.ClassRows(brz).IsVisible = False
                                                                                For xz3 = 0 To 49
                                                                                    ScheduleData.ClassRows(brz).Sunday(xz3) = False
                                                                                Next xz3
                                                                                DetailLabel.Text = brz
                                                                                ' When the override box is checked, the grid is
                                                                                ' redrawn after every placement, which slows the run
                                                                                ' but shows its progress.
                                                                                If OverrideCheckBox.CheckState = CheckState.Checked Then
                                                                                    ScheduleData.RenderGrid(2, "poıuvbn")
                                                                                End If

                                                                                ' Placement continues only while the assignment
                                                                                ' still has hours left (Span below Column) and the
                                                                                ' quota check again returns False.
                                                                                If ScheduleData.Assignments(k).Span < ScheduleData.Assignments(k).Column Then
                                                                                    If ScheduleData.CheckQuota(kotaA, kotaB, uc, ScheduleData.Assignments(k).Row, ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o), bry) = False Then

                                                                                        ' The block size flag chooses the placement routine.
                                                                                        ' Any failure abandons the whole attempt through
                                                                                        ' kk1, not just this lesson.
                                                                                        Select Case ScheduleData.Courses(ScheduleData.Assignments(k).Row).Days(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version).Flags(o)

                                                                                            ' A single-hour block goes to TryPlaceLesson.
                                                                                            Case 1

                                                                                                If TryPlaceLesson(k, uc, brz, "Command12_Click") Then
                                                                                                    If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "JAM______1111111 " & ChainLength)
                                                                                                Else
                                                                                                    If IsAborted Then GoTo kk4
                                                                                                    If brz > sinir Then
                                                                                                        ScheduleData.RenderGrid(2, "hghgdshgbv")
                                                                                                        MsgBox(ScheduleData.Branches(uc).Title & "  " & ScheduleData.Teachers(ScheduleData.Assignments(k).Hours).Subject & "  " & ScheduleData.Assignments(k).Room & "  yerleştirilemedi devam_etttt3 Case 1")
                                                                                                    End If
                                                                                                    GoTo kk1
                                                                                                End If

                                                                                            Case 2

                                                                                                ' The branch, assignment and mode are stored in
                                                                                                ' fields before ResolveCaseTwo is called. The
                                                                                                ' failure message below reads them from those
                                                                                                ' fields.
                                                                                                PendingBranchIndex = uc
                                                                                                Counter12 = k
                                                                                                _pendingMode = 2

                                                                                                If ResolveCaseTwo(uc, k, brz, "#motor") Then
                                                                                                    If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "JAM______2222222 " & ChainLength)
                                                                                                Else
                                                                                                    If IsAborted Then GoTo kk4
                                                                                                    If brz > sinir Then
                                                                                                        ScheduleData.RenderGrid(2, "oosghagds")
                                                                                                        MsgBox(ScheduleData.Branches(PendingBranchIndex).Title & "  " & ScheduleData.Teachers(ScheduleData.Assignments(Counter12).Hours).Subject & "  yerleştirilemedi devam_etttt3 Case" & _pendingMode)
                                                                                                    End If
                                                                                                    GoTo kk1
                                                                                                End If
                                                                                        End Select
                                                                                    End If
                                                                                End If

                                                                            End If

                                                                            o = o + 1
                                                                            ' Once o passes Ends+1, later slot sweeps restart
                                                                            ' from 0, because j is the start only for the very
                                                                            ' first sweep.
                                                                            If o > ScheduleData.Courses(ScheduleData.Assignments(k).Row).Ends(ScheduleData.Branches(uc).Kind - ScheduleData.Plan.Version) + 1 Then
                                                                                j = 0
                                                                                Exit Do
                                                                            End If
                                                                        Loop
                                                                        p = p - 1
                                                                        ' After block size 1, p reaches 0. ilkP becomes 2,
                                                                        ' so from then on only sizes 2 and 1 are tried.
                                                                        If p = 0 Then
                                                                            ilkP = 2
                                                                            Exit Do
                                                                        End If
                                                                    Loop
                                                                End If

                                                                ' When the placed hours have reached Column, the
                                                                ' assignment is marked finished and the remaining
                                                                ' branches are skipped.
                                                                If ScheduleData.Assignments(k).Span = ScheduleData.Assignments(k).Column Then
                                                                    ScheduleData.Assignments(k).Visible = True
                                                                    Exit Do
                                                                End If
                                                            End If

                                                            ' After the last branch, i is set to 0, so later
                                                            ' branch sweeps start from the first branch.
                                                            uc = uc + 1
                                                            If uc > ScheduleData.Plan.BranchCount - 1 Then
                                                                i = 0
                                                                Exit Do
                                                            End If
                                                        Loop

                                                        If IsAborted Then GoTo kk4
                                                        System.Windows.Forms.Application.DoEvents()
                                                        If IsAborted Then GoTo kk4

                                                        ' This repeats the finished check for the case where
                                                        ' the branch loop ended by running out of branches.
                                                        If ScheduleData.Assignments(k).Span = ScheduleData.Assignments(k).Column Then
                                                            ScheduleData.Assignments(k).Visible = True
                                                        End If
                                                    End If

                                                    k = k + 1
                                                    ' After the last assignment, the sweep at this
                                                    ' target ends and ilkDers returns to 0 for the next
                                                    ' sweep.
                                                    If k > ScheduleData.Plan.AssignmentCount - 1 Then
                                                        ilkDers = 0
                                                        Exit Do
                                                    End If
                                                    If IsAborted Then GoTo kk4
                                                    ' A stop request is handled only between
                                                    ' assignments. If a saved distribution exists, it is
                                                    ' reloaded and reported. The search then resumes
                                                    ' from StartingScore with a fresh timetable if
                                                    ' KeepSearching is set. Otherwise the timetable is
                                                    ' reset and the deployment is cancelled.
                                                    If IsStopRequested Then
                                                        IsStopRequested = False
                                                        If ActionButton.Text = "Durdur" Then
                                                            ActionButton.Text = "Durduruluyor..."
                                                            If ScheduleData.Plan.HasSavedDistribution Then
                                                                LoadDataFile(False, False)
                                                                FinishDeployment(False, ScheduleData.BestConflictScore)
                                                                ShowMessage("Başarılı en son dağıtım geri yüklendi.")
                                                                If ScheduleData.ConflictReportPending Then
                                                                    CheckConflicts(True)
                                                                    ScheduleData.ConflictReportPending = False
                                                                End If
                                                                If ScheduleData.KeepSearching = False Then GoTo kk4
                                                                ResumeDeployment(False)
                                                                IsAborted = False
                                                                brt = 0
                                                                ResetTimetable(False, "")
                                                                tmp = m
                                                                brz = 0
                                                            Else
                                                                ResetTimetable(False, "")
                                                                CancelDeployment(0, "Button2_Click_ghfgas", False, False)
                                                            End If
                                                        End If
                                                        ' When searching is not to continue, IsAborted is
                                                        ' set so that any code reading the flag sees the run
                                                        ' as ended, and the method leaves.
                                                        If ScheduleData.KeepSearching = False Then
                                                            IsAborted = True
                                                            GoTo kk4
                                                        End If
                                                    End If
                                                Loop

                                                ' This block runs only when a sweep leaves every
                                                ' assignment placed. The result is then checked for
                                                ' conflicts, drawn, applied and logged.
                                                If AllAssignmentsPlaced() Then

                                                    InfoLabel1.Text = "Lütfen bekleyiniz..."

                                                    InfoLabel1.Refresh()

                                                    ' A conflict-free result plays the finishing sound
                                                    ' from the Sounds folder under the startup path, if
                                                    ' that option is set. It also ticks the three
                                                    ' display boxes.
                                                    sonuc = CheckConflicts(False)
                                                    If sonuc = True Then

                                                        If ScheduleData.PlaySoundOnFinish = True Then
                                                            My.Computer.Audio.Play(Application.StartupPath & "\Sounds\zapsplat_multimedia_musical_tone_goodbye_logout_00.wav")
                                                        End If

                                                        OverrideCheckBox.Checked = True
                                                        IncludeTeachersCheckBox.Checked = True
                                                        BranchesCheckBox.Checked = True

                                                    End If
                                                    ScheduleData.RenderGrid(2, "dkhfj")
                                                    ApplyAssignments()

                                                    AppendLog("Program başarıyla oluşturuldu. Veri Dosyası: " & ScheduleData.FilePath)
                                                    If brq = True Then
                                                        ResumeDeployment(False)
                                                    ElseIf sonuc = True Then

                                                        ' A conflict-free result is finished with the
                                                        ' current conflict count, and the first tab is
                                                        ' shown.
                                                        FinishDeployment(False, CountConflicts())

                                                        MainTabs.SelectTab(0)

                                                        ShowMessage("Dağıtım tamamlandı.")

                                                    End If
                                                    InfoLabel1.Refresh()
                                                    ' File number 1 is closed after each completed
                                                    ' distribution.
                                                    FileClose(1)

                                                    If brq = True Then
                                                        tmp = 2200
                                                        n = n + 1
                                                        TitleLabel.Text = n
                                                        'atanan ders sayısı
                                                        ResetTimetable(False, "")
                                                        brz = 0
                                                    End If

                                                    ' A conflict report requested while the sweep was
                                                    ' running is shown now, and the request flag is
                                                    ' cleared.
                                                    If ScheduleData.ConflictReportPending = True Then
                                                        CheckConflicts(True)
                                                        ScheduleData.ConflictReportPending = False
                                                    End If

                                                    If brq = False Then

                                                        ' When searching continues, a new distribution
                                                        ' starts from brx. The decrement below makes the
                                                        ' next sweep begin exactly at the first score that
                                                        ' matched. For example, brx 901 leads to the next
                                                        ' sweep at 900.
                                                        If ScheduleData.KeepSearching = False Then GoTo kk4

                                                        ResumeDeployment(False)

                                                        tmp = brx
                                                        n = n + 1
                                                        ResetTimetable(False, "")
                                                        brz = 0
                                                    End If
                                                End If
                                                ' Lowering the target after every sweep lets lessons
                                                ' with lower scores become eligible in turn. Scores
                                                ' can be negative, so the count has no lower bound.
                                                tmp = tmp - 1
                                            Loop
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' After the checks and the search, control skips the overwrite question.
                GoTo kk9
' Answering Yes clears the three progress labels and re-enters the checks at kk3. Answering No
' falls through to kk9 and ends.
kk8:
                If MsgBox("Dağıtılmış Programınız bulunmaktadır. Yine de devam etmek istiyor musunuz?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    PendingCountLabel.Text = "0"
                    SubtitleLabel.Text = "0"
                    DetailLabel.Text = "0"
                    GoTo kk3
                End If
kk9:
            Else
                MsgBox("Ders ataması yapılmadı! Ders Dağılımı sekmesinden ders ataması yapabilirsiniz.")
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0))
        End If
' This is the single exit for aborts, refusals and failed checks. Nothing is cleaned up here, so
' each jump leaves the form as it was at that point.
kk4:

    End Sub

End Class
