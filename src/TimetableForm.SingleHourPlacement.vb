' Places lesson hours for a section and settles one lesson atom through a chain of rearrangement
' steps. TryPlaceLesson offers candidate hours through a fixed series of search phases, going from
' strict to loose neighbour and flag tests. It commits the first hour that also passes the teacher
' and section checks through AppState. ResolveCaseTwo tries a direct PlaceLesson, then optional
' scenarios, then TryPlaceAtom; its outermost call owns the shared chain state
' (IsInPlacementChain, ChainLogId, ChainLength and the counters) and resets it on exit.
' ValidateCapacity and CheckLessonLimit are standalone checks that report through message boxes.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches the hours of ScheduleData.Week in eighteen phases, each keyed by its own flag, and
    ''' every flag starts nonzero or True. A phase either draws random hours (bounded by
    ''' MaxRandomTries) or scans hours in order from say, and any hour passing its test jumps to
    ''' tekrar. If the teacher or section check there fails, the outer Do restarts at the top, skips
    ''' each phase whose flag is already cleared, and resumes the current phase where it stopped.
    ''' Returns True once placed and False when the final phase runs out.
    ''' </summary>
    Public Function TryPlaceLesson(sectionIndex As Integer, lessonIndex As Integer, atom As Integer, reserved As Integer, placementKind As Integer) As Boolean

        Dim msgResult As Integer
        Dim arr(6) As Boolean
        Dim say As Integer, i As Integer, ii As Integer, sh As Integer
        ii = 0
        sh = 0
        ' ii counts the random draws of the current phase. Starting it at 1 gives the first phase
        ' MaxRandomTries - 1 draws: with MaxRandomTries 10, ii runs 2 to 10, so nine draws. Later
        ' phases reset ii to 0 and get the full count.
        ii = 1
        ' Phase flags, tested in the order below. A flag is cleared only when its phase is
        ' exhausted, which keeps the outer Do from rerunning earlier phases after a rejected
        ' candidate.
        Dim nnormal_case1aaa As Integer = -1, nnormal_case1bbb As Integer = -1, aaa As Integer = -1, eee As Boolean = True
        Dim kkk As Integer = -1, jjj As Integer = -1, ccc As Integer = -1, ddd As Integer = -1
        Dim begenme11 As Integer = -1, begenme22 As Integer = -1, hhh_sonra As Boolean = True
        Dim begenme3a As Integer = -1, begenme3b As Integer = -1, begenme33 As Integer = -1, begenme44 As Integer = -1
        Dim begenme4a As Integer = -1, begenme4b As Integer = -1, ggg As Integer = -1
        ' say is the hour a scanning phase starts from. Setting it to i + 1 before each jump lets
        ' a rejected hour resume the scan at the next hour rather than retest the same one.
        say = 0

        Do
            If nnormal_case1aaa <> 0 Then
                Do
                    Randomize(DateAndTime.Timer)
                    ' Rnd lies in [0, 1), so draws fall in 0 to Week.Count - 4; with Week.Count 40
                    ' that is 0 to 36. Draws may repeat, and only the scanning phases reach the
                    ' top three hours.
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    'simdi oturduğu yerde başka öğretmen varmı diyoruz
                    ii = ii + 1
                    ' Exit Do leaves only this inner loop. The lines after it clear the phase flag
                    ' and reset the counters so the next phase starts fresh.
                    If ii > MaxRandomTries Then Exit Do
                    ' Strictest test: AreBothNeighborsSet on the section and HasFlagBothSides on
                    ' the lesson, both given the course's Ends entry at the section's Kind minus
                    ' Plan.Version. VB And evaluates both calls even when the first returns False.
                    If AreBothNeighborsSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_aaa") And HasFlagBothSides(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_aaa") Then
                        GoTo tekrar
                    End If
                Loop
                ' Reached only when the draws are used up; ii and say return to 0 for the next
                ' phase.
                nnormal_case1aaa = 0
                ii = 0 : say = 0
            End If

            If nnormal_case1bbb <> 0 Then
                ' Scans hours say to Week.Count - 2 with the same test as the random phase above;
                ' Week.Count - 1 is reached only by the last phase.
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If AreBothNeighborsSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_lkjh") And HasFlagBothSides(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_dfiz") Then
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                nnormal_case1bbb = 0 : say = 0 : ii = 0
            End If

            ' Loosens the lesson side: both section neighbours must still be set, but
            ' HasFlagEitherSide replaces HasFlagBothSides.
            If aaa <> 0 Then
                Do
                    Randomize(DateAndTime.Timer)
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    'simdi oturduğu yerde başka öğretmen varmı diyoruz
                    ii = ii + 1
                    If ii > MaxRandomTries Then Exit Do
                    If AreBothNeighborsSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ccc") And HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_aaa") Then
                        GoTo tekrar
                    End If
                Loop
                aaa = 0 : say = 0 : ii = 0

            End If

            ' eee is Boolean rather than Integer but works the same way, staying True until its
            ' scan finds nothing more.
            If eee Then
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If AreBothNeighborsSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_www") And HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ghçz") Then
                        'uygun saati bulduk
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                eee = False : say = 0 : ii = 0
            End If

            ' From here the section test loosens to IsEitherNeighborSet, still paired with
            ' HasFlagEitherSide.
            If kkk <> 0 Then
                Do
                    Randomize(DateAndTime.Timer)
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    'simdi oturduğu yerde başka öğretmen varmı diyoruz
                    ii = ii + 1
                    If ii > MaxRandomTries Then Exit Do
                    If IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_aaa") And HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ccc") Then
                        GoTo tekrar
                    End If
                Loop
                kkk = 0 : say = 0 : ii = 0

            End If

            If jjj <> 0 Then
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_sdüz") And HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ddd") Then
                        'uygun saati bulduk
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                jjj = 0 : say = 0 : ii = 0
            End If

            ' The ccc and ddd phases run the same two tests as kkk and jjj, with HasFlagEitherSide
            ' called first, as a further round of draws and a scan.
            If ccc <> 0 Then
                Do
                    Randomize(DateAndTime.Timer)
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    'simdi oturduğu yerde başka öğretmen varmı diyoruz
                    ii = ii + 1
                    If ii > MaxRandomTries Then Exit Do
                    If HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_eee") And IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ccc") Then
                        GoTo tekrar
                    End If
                Loop
                ccc = 0 : say = 0 : ii = 0
            End If

            If ddd <> 0 Then
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_dfnb") And IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ddd") Then
                        'uygun saati bulduk
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                ddd = 0 : say = 0 : ii = 0
            End If

            ' Drops the section test: HasFlagEitherSide alone decides here and in the begenme22
            ' scan.
            If begenme11 <> 0 Then
                Do
                    Randomize(DateAndTime.Timer)
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    ii = ii + 1
                    If ii > MaxRandomTries Then Exit Do

                    If HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ggg") Then
                        'uygun saati bulduk
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Loop
                begenme11 = 0 : say = 0 : ii = 0
            End If

            If begenme22 <> 0 Then
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_jjj") Then
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                begenme22 = 0 : say = 0 : ii = 0
            End If

            ' Drops the lesson test instead: IsEitherNeighborSet alone decides. hhh_sonra is
            ' Boolean and is cleared to False when its draws run out.
            If hhh_sonra Then
                Do
                    Randomize(DateAndTime.Timer)
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    'simdi oturduğu yerde başka öğretmen varmı diyoruz
                    ii = ii + 1
                    If ii > MaxRandomTries Then Exit Do
                    If IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_eee") Then
                        GoTo tekrar
                    End If
                Loop
                hhh_sonra = False
                say = 0 : ii = 0
            End If

            If begenme3a <> 0 Then
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_fgsm") Then
                        'uygun saati bulduk
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                begenme3a = 0 : say = 0 : ii = 0
            End If

            ' begenme3b through begenme4a repeat the single-test phases, flag only and then
            ' neighbour only, as another round of random draws and scans.
            If begenme3b <> 0 Then
                Do
                    Randomize(DateAndTime.Timer)
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    ii = ii + 1
                    If ii > MaxRandomTries Then Exit Do

                    If HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_hjüv") Then
                        'uygun saati bulduk
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If

                Loop
                begenme3b = 0 : say = 0 : ii = 0

            End If

            If begenme33 <> 0 Then
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If HasFlagEitherSide(lessonIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_iii") Then

                        'uygun saati bulduk
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                begenme33 = 0 : say = 0 : ii = 0
            End If

            ' Random neighbour-only draws; begenme4a then scans in order with the same test.
            If begenme44 <> 0 Then
                Do
                    Randomize(DateAndTime.Timer)
                    sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                    'simdi oturduğu yerde başka öğretmen varmı diyoruz
                    ii = ii + 1
                    If ii > MaxRandomTries Then Exit Do
                    If IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_ggg") Then
                        GoTo tekrar
                    End If
                Loop
                begenme44 = 0 : say = 0 : ii = 0
            End If

            If begenme4a <> 0 Then
                For i = say To ScheduleData.Week.Count - 2
                    sh = i
                    If IsEitherNeighborSet(sectionIndex, sh, atom, ScheduleData.Courses(ScheduleData.Assignments(lessonIndex).Row).Ends(ScheduleData.Branches(sectionIndex).Kind - ScheduleData.Plan.Version), "nnormal_case1_tyup") Then
                        'uygun saati bulduk
                        say = i + 1
                        GoTo tekrar               '  bu satır altındaki koda atlar
                    End If
                Next i
                begenme4a = 0 : say = 0 : ii = 0
            End If

            ' This is not a loop. Each pass of the outer Do draws one hour and sends it to tekrar
            ' with no neighbour or flag check, so this phase offers up to MaxRandomTries random hours.
            If begenme4b <> 0 Then
                Randomize(DateAndTime.Timer)
                sh = CInt(0 + (Int(Rnd() * (ScheduleData.Week.Count - 3))))
                'simdi oturduğu yerde başka öğretmen varmı diyoruz
                ii = ii + 1
                If ii <= MaxRandomTries Then
                    GoTo tekrar
                End If
                begenme4b = 0 : say = 0 : ii = 0
            End If

            ' Last resort: offers each hour from say to Week.Count - 1, one per pass, with no
            ' test. The For finishes and the function returns False only once say has passed
            ' Week.Count - 1, or at once when Week.Count is 0.
            If ggg <> 0 Then
                For i = say To ScheduleData.Week.Count - 1
                    sh = i
                    ' say moves on before the jump, so each rejected hour comes back here and the
                    ' scan resumes at the following hour.
                    say = i + 1
                    GoTo tekrar
                Next i
                Return False
            End If
tekrar:
            ' Each candidate, whichever phase offered it, must pass CheckTeacherConflict and then
            ' IsSlotAvailable for the single hour sh, given as both start and end. Failing either
            ' falls through to Loop and back to the top of the Do.
            If CheckTeacherConflict(sh, sh, lessonIndex, "command12111111111111", "Öğretmenin bu saati uygun değil.") Then
                If IsSlotAvailable(sh, sh, sectionIndex, "nnormal", lessonIndex, "Şubenin bu saati uygun değil.") Then
                    ' AppState commits the lesson at sh for one hour, passing the section's alias
                    ' for that hour and the caller's placementKind.
                    Call AppState(sh, sectionIndex, lessonIndex, 1, True, ScheduleData.Branches(sectionIndex).Aliases(sh), "command12_normal11111_aaaaaaaaaaaa", placementKind)

                    ' arr has seven entries, so FindGroupIndex(sh) must return 0 to 6, or this
                    ' line throws after the lesson is already placed.
                    arr(ScheduleData.FindGroupIndex(sh)) = True
                    ' When prompts are hidden, msgResult keeps its initial 0 and cannot equal
                    ' vbYes. Answering Yes hides the prompt for every later placement.
                    If HidePlacementPrompts = False Then
                        msgResult = MsgBox(" dolan ders sayısı  " & ScheduleData.Assignments(lessonIndex).Span & "    dersin adı:   " & ScheduleData.Assignments(lessonIndex).Room + "ders sayısı: " & ScheduleData.Assignments(lessonIndex).Column, vbYesNo)
                    End If
                    If msgResult = vbYes Then HidePlacementPrompts = True
                    Return True
                End If
            End If
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Repeats the same test Plan.TeacherCount times, always on Assignments(1); the loop index is not used. If
    ''' h is below i, value is shown and End stops the whole application at once. Otherwise callers
    ''' always get 0.
    ''' </summary>
    Public Function CheckLessonLimit(value As Integer) As Integer

        Dim sh As Integer
        ' With Plan.TeacherCount 0 or less the loop body never runs.
        For sh = 0 To ScheduleData.Plan.TeacherCount - 1
            If ScheduleData.Assignments(1).Column < ScheduleData.Assignments(1).Span Then
                MsgBox(value)
                End
            End If
        Next

    End Function

    ''' <summary>
    ''' Compares the count from CountMatchingSlots for this section and lesson with each course's
    ''' Starts limit at atom. Each course whose limit is exceeded gets its own grid redraw and
    ''' message, since the loop does not stop at the first. Example: a count of 5 against limits 4,
    ''' 5 and 6 flags only the first course and returns False. Returns True when no limit is
    ''' exceeded, including when Plan.CourseCount is 0.
    ''' </summary>
    Public Function ValidateCapacity(sectionIndex As Integer, lessonIndex As Integer, atom As Integer) As Boolean

        ' i is a Short, so Plan.CourseCount - 1 must fit in a Short or the loop bound overflows.
        Dim hak As Boolean = True, i As Short

        ' CountMatchingSlots is called again on each pass with the same arguments; only the limit
        ' changes with i.
        For i = 0 To ScheduleData.Plan.CourseCount - 1
            ' atom - Plan.Version must be a valid index into every Courses(i).Starts.
            If CountMatchingSlots(sectionIndex, lessonIndex) > ScheduleData.Courses(i).Starts(atom - ScheduleData.Plan.Version) Then
                hak = False
                Call ScheduleData.RenderGrid(2, "qwqhgfgf")
                MsgBox("boşlukları_doldur_case1 fazlalık   " + ScheduleData.Branches(sectionIndex).Title + " " + ScheduleData.Courses(i).Subject)
            End If
        Next

        Return hak
    End Function

    ''' <summary>
    ''' Runs the case-2 steps for one lesson atom. A direct PlaceLesson runs first. When UseCaseTwoScenarios is
    ''' set, the rearrangement scenarios follow in a fixed order, stopping at the first that
    ''' succeeds. TryPlaceAtom runs last. Returns True if any step placed the lesson.
    ''' </summary>
    Public Function ResolveCaseTwo(sectionIndex As Integer, lessonIndex As Integer, atom As Integer, source As String) As Boolean
        ' tt is set only in the call that owns the chain. ya takes the answer of the prompt before
        ' TryPlaceAtom and later serves as a loop variable.
        Dim ya As Integer, i As Integer, tt As Boolean = False, sil As Boolean = False

        ' Lines go to file 112 only when IsTraceFileEnabled is set, and that file number must already be
        ' open then.
        If ScheduleData.IsTraceFileEnabled Then
            WriteLine(112, "case2_senaryolar " + CStr(ChainLength))
        End If
        ' The result starts False. Each success sets it True and jumps to si, so the exit handling
        ' runs on every path.
        ResolveCaseTwo = False
        sil = False
        ' This check runs before the call takes ownership of the chain, so a call rejected here
        ' leaves IsInPlacementChain, ChainLogId and the counters untouched.
        If ChainLength > MaxChainLength Then
            GoTo si
        End If
        ' The outermost call owns the chain. It sets sil, and at si it alone clears IsInPlacementChain, ChainLogId
        ' and the counters. Nested calls see IsInPlacementChain True and share the owner's ChainLogId.
        If IsInPlacementChain = False Then
            sil = True
            ' Only the chain owner can switch on step dialogs, and only when atom exceeds
            ' DebugAtomThreshold; nested calls leave them as they are.
            If atom > DebugAtomThreshold Then
                OverrideCheckBox.Checked = True
                ShowStepDialogs = True
            End If
            IsInPlacementChain = True
            If ShowChainMessages Then MsgBox("Dögüler Silsilesine 22222222 den ilk giriş!")
            ' ChainLogId falls in 1 to 1000. It tags this chain's log lines and is passed on to
            ' TryPlaceAtom.
            ChainLogId = (Int(Rnd() * 1000)) + 1
            If IsTraceLogEnabled Then
                ' The entry line carries atom, ChainLogId, ChainLength, the teacher's subject and
                ' the section title, so it can be matched with the exit line written at si.
                LogLine = "Atom=" + CStr(atom) + " Girildi_Case2 " + Str(ChainLogId) + " " + Str(ChainLength) + " " &
                               ScheduleData.Teachers(ScheduleData.Assignments(lessonIndex).Hours).Subject + " " + ScheduleData.Branches(sectionIndex).Title + "_şubesi 0_sırası  Case=2"
                ' File number 1 must be open whenever IsTraceLogEnabled is set.
                WriteLine(1, TAB(), LogLine)
            End If
            If ya = 6 Then
                ShowFixedWarning()
            End If
        End If
        If sil Then
            tt = True
        End If
        ' Direct placement comes first, with both extra arguments 0 and the caller's source passed
        ' on; success skips every scenario.
        If PlaceLesson(sectionIndex, lessonIndex, 0, 0, atom, source) Then
            ResolveCaseTwo = True
            If ScheduleData.IsTraceFileEnabled Then
                WriteLine(112, "nnormal_case2 " + CStr(ChainLength))
            End If
            GoTo si
        End If
        If UseCaseTwoScenarios = True Then
            ' Order matters: each later scenario runs only when all earlier ones returned False,
            ' so reordering changes which rearrangement wins. TryRelocateSectionCase2 returns a
            ' number, and any nonzero value counts as success.
            If TryRelocateSectionCase2(sectionIndex, lessonIndex, atom) <> 0 Then
                ResolveCaseTwo = True
                If ScheduleData.IsTraceFileEnabled Then
                    WriteLine(112, "şubenin_başka_yerine_yerleştirelebildimi_case2 " + CStr(ChainLength))
                End If
                GoTo si
            End If
            If TryRearrangeAroundGap(sectionIndex, lessonIndex, atom) Then
                ResolveCaseTwo = True
                If ScheduleData.IsTraceFileEnabled Then
                    WriteLine(112, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap " + CStr(ChainLength))
                End If
                GoTo si
            End If
            If TryRelocateConflictingLesson(sectionIndex, lessonIndex, atom) Then
                ResolveCaseTwo = True
                If ScheduleData.IsTraceFileEnabled Then
                    WriteLine(112, "case2_senaryo04 " + CStr(ChainLength))
                End If
                GoTo si
            End If
            If TryPlaceSwappedLesson(sectionIndex, lessonIndex, atom) Then
                ResolveCaseTwo = True
                If ScheduleData.IsTraceFileEnabled Then
                    WriteLine(112, "case2_senaryo02 " + CStr(ChainLength))
                End If
                GoTo si
            End If
            If TryRescheduleScenarioEight(sectionIndex, lessonIndex, atom) Then
                ResolveCaseTwo = True
                If ScheduleData.IsTraceFileEnabled Then
                    WriteLine(112, "case2_senaryo08 " + CStr(ChainLength))
                End If
                GoTo si
            End If
            If TryResolveSwapConflicts(sectionIndex, lessonIndex, atom) Then
                ResolveCaseTwo = True
                If ScheduleData.IsTraceFileEnabled Then
                    WriteLine(112, "case2_senaryo01 " + CStr(ChainLength))
                End If
                GoTo si
            End If
            ' Unlike the other scenarios, success here and in TryShiftLessonPair writes no line to
            ' file 112.
            If TryPlaceLessonWithShifts(sectionIndex, lessonIndex, atom) Then
                ResolveCaseTwo = True
                GoTo si
            End If
            If TrySwapAdjacentLessons(sectionIndex, lessonIndex, atom) Then
                ResolveCaseTwo = True
                If ScheduleData.IsTraceFileEnabled Then
                    WriteLine(112, "case2_senaryo03 " + CStr(ChainLength))
                End If
                GoTo si
            End If

            ' TryShiftLessonPair runs only when UseShiftLessonPair is set as well.
            If UseShiftLessonPair Then
                If TryShiftLessonPair(sectionIndex, lessonIndex, atom) Then
                    ResolveCaseTwo = True
                    GoTo si
                End If
            End If
        End If

        ' With ShowChainMessages set, a Yes/No/Cancel prompt appears before the final attempt.
        If ShowChainMessages Then ya = MsgBox("girildi.case2", vbYesNoCancel)
        ' Reached when PlaceLesson and every enabled scenario failed, or when UseCaseTwoScenarios is off.
        If TryPlaceAtom(sectionIndex, lessonIndex, atom, ChainLogId, source) Then
            ResolveCaseTwo = True
        End If
' Every path arrives here, the chain-length rejection included, so the dialog below can appear
' even when nothing was placed.
si:
        ' Nothing in this code clears ShowStepDialogs. Once set, the message appears for every later call
        ' with this source.
        If source = "cosmos_case2_senaryo122" And ShowStepDialogs Then
            MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(lessonIndex).Hours).Subject + " öğretmeni " + ScheduleData.Branches(sectionIndex).Title + " şubesine yerleştirildi... ghzpnh" + CStr(atom) + " numaralı atom")
        End If
        ' Only the owner resets, after all nested calls have returned, so whatever they left in
        ' ChainLength, Counter5, Counter10 and Counter11 stays until this point, when all go back
        ' to 0.
        If sil Then
            IsInPlacementChain = False
            ChainLength = 0
            Counter11 = 0
            Counter10 = 0
            Counter5 = 0
            If IsTraceLogEnabled Then
                ' The exit line is written before ChainLogId is zeroed, so it carries the same id
                ' as the entry line.
                LogLine = Str(ChainLogId) + " çıkıldı...................."
                WriteLine(1, TAB(), LogLine)
            End If
            ChainLogId = 0
            If ShowChainMessages Then MsgBox("Silsileden cıııııııııııııııııııııııııkkkk 22222222222222")
        End If

        ' Only the owner runs this. The inner If has no body, so the loops change nothing, but
        ' they still read ClassRows(atom).Sunday(0) to Sunday(49) atom + 1 times, so those indexes
        ' must exist.
        If tt Then
            For ya = 0 To atom
                For i = 0 To 49
                    If ScheduleData.ClassRows(atom).Sunday(i) Then
                    End If
                Next
            Next
        End If
    End Function

End Class
