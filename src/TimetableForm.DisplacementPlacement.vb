' Fits assignment t into section atom_ by picking the week hour whose current lessons cost least
' to move. It takes those lessons out, places t there, then re-places each removed lesson: single
' lessons recurse into TryPlaceLesson and doubles go to ResolveCaseTwo. Each hour is scored in a
' local 50-entry table, where pair 0 is the section's own lesson at that hour and pair 1 is the
' teacher's lesson in another section. Shared form state links the recursion: ChainLength limits
' its depth, each ClassRows entry's Sunday flags mark hours already used in the current chain, and
' IsOpen marks a row whose call is still running. When ShowStepDialogs is on, message boxes and
' ScheduleGrid show every decision, and the result is True only when every removed lesson is
' re-placed.
Partial Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' Scores every hour for assignment t in section atom_ and calls AppState at the cheapest hour
    ''' after ResetSlot has run for the lessons there, then re-places those lessons. this_x selects
    ''' the ClassRows entry whose visited hours are checked and set, and send_return is passed on
    ''' only to ResolveCaseTwo.
    ''' </summary>
    Private Function TryPlaceLesson(atom_ As Integer, t As Integer, this_x As Integer, this_y As Integer, send_return As String) As Boolean
        ' Counter10 rises once per call and is zeroed only on the chain-limit and no-candidate
        ' exits.
        Counter10 += 1
        ' Reseeds from the timer on every call. op_sum_stay is CInt of the next Rnd value, so it
        ' is 0 or 1, and it only ends up appended to the labels passed to ResetSlot and AppState.
        Randomize(DateAndTime.Timer)
        Dim stay As Boolean
        Dim tot_this_saat_minpoint As Integer
        Dim tot_points_now As Integer
        Dim new_stop_point As SByte
        Dim neden_bos As String
        Dim op_sum_stay As Integer = CInt(Rnd(100))
        Dim bb_x_ogretmen As SByte
        ' One record per hour index 0 to 49, so Week.Count must not exceed 50.
        Dim df1(49) As ScheduleData.PairRecord
        For lf1 = 0 To 49
            df1(lf1).Initialize()
        Next
        Dim ok(1) As Boolean
        ' Starts far above any expected total so the first candidate replaces it; a candidate
        ' whose total is 1000000 or more can never be chosen.
        tot_this_saat_minpoint = 1000000
        stay = False
        ' IsAborted is checked again after DoEvents because handling pending UI events can set it.
        ' Either way the call returns False before any section or timetable state is changed.
        If IsAborted = True Then Return stay
        Application.DoEvents()
        If IsAborted = True Then Return stay

        ' IsOpen stays True while this call runs, and every return below this point sets it back
        ' to False.
        If ClassRows(this_x).IsOpen = False Then
            ClassRows(this_x).IsOpen = True

        End If
        new_stop_point = -1
        ' ShowStepDialogs turns on the step-by-step dialogs, and answering Yes to any of them calls
        ' ShowFixedWarning.
        If ShowStepDialogs Then
            If MsgBox("forever=" & ChainLength & "   " & Branches(atom_).Title & " şubesi " & Assignments(t).Room & "  " & Teachers(Assignments(t).Hours).Subject & " yerleştirilemedi. Case====111" & "atom= " & this_x, MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then ShowFixedWarning()
        End If
        ' ChainLength goes up before the limit check, so with MaxChainLength = 5 the call that
        ' lifts it to 6 returns False at once.
        ChainLength += 1
        If IsTraceFileEnabled = True Then WriteLine(112, "case1_senaryo122 " & ChainLength)

        ' ChainLength rises on every call and drops again only on success, so it bounds how long a
        ' chain of displacements may grow. Once it passes MaxChainLength the attempt is abandoned, the
        ' section's visited hours are cleared and the shared counters start over.
        If ChainLength > MaxChainLength Then
            Counter15 = 0
            stay = False
            ClassRows(this_x).IsOpen = False
            For lw = 0 To 49
                ClassRows(this_x).Sunday(lw) = False
            Next
            Counter5 = 0
            ChainLength = 0
            Counter11 = 0
            Counter10 = 0
            Return stay
        End If

        ' Clears both pairs of every hour, so a pair the scan leaves untouched reads as nothing to
        ' displace: IsHidden False and its indices -1.
        For lf1 = 0 To 49
            For lf2 = 0 To 1
                df1(lf1).Pairs(lf2).IsHidden = False
                df1(lf1).Pairs(lf2).Kind = 0
                df1(lf1).Pairs(lf2).StartColumn = -1
                df1(lf1).Pairs(lf2).Level = -1
                df1(lf1).Pairs(lf2).IsLocked = False
                df1(lf1).Pairs(lf2).Title = 0
                df1(lf1).Pairs(lf2).Span = -1
                df1(lf1).Pairs(lf2).StartRow = -1
            Next
            df1(lf1).Enabled = False
            df1(lf1).Level = 0
        Next

        ' An hour becomes a candidate only if it passes CanAssignLesson, the teacher's Selected is
        ' False and Flags is True, this row has not visited it, and the section is Active there.
        ' Every rejected hour gets a Note naming the check that failed.
        For lf1 = 0 To Week.Count - 1
            neden_bos = "for_some_reason"
            ' neden_bos is preset before each call and becomes the hour's Note when
            ' CanAssignLesson returns False.
            If CanAssignLesson(lf1, lf1, atom_, 1, "case1_senaryo122_ghmnyz", t, neden_bos) = True Then
                If Teachers(Assignments(t).Hours).Selected(lf1) = False Then
                    If Teachers(Assignments(t).Hours).Flags(lf1) = True Then
                        ' Count is set only for hours that pass the teacher checks, and for a
                        ' candidate it equals the hour, which is what new_stop_point takes later.
                        df1(lf1).Count = lf1
                        ' Sunday holds this row's visited hours for the current chain. They are
                        ' set below at the chosen hour, and by a caller at a removed lesson's
                        ' start hour.
                        If ClassRows(this_x).Sunday(lf1) = False Then
                            If Branches(atom_).Active(lf1) = True Then
                                ' Counter15 counts candidate hours across calls and is zeroed only
                                ' on the chain-limit and failure exits.
                                df1(lf1).Enabled = True
                                Counter15 += 1
                                Dim y1 As Integer
                                y1 = -1
                                ' Pair 0 is the section's own lesson here: Keys 1 is a single
                                ' lesson and Keys 2 a double. StartColumn is the assignment index,
                                ' StartRow the section, Span the hour the lesson starts at, and
                                ' Level the ClassRows entry later passed as this_x.
                                If Branches(atom_).Keys(lf1) = 1 Then
                                    df1(lf1).Pairs(0).IsHidden = True
                                    ' Level counts how many pairs this hour would displace, from 0
                                    ' to 2.
                                    df1(lf1).Level += 1
                                    df1(lf1).Pairs(0).StartColumn = Branches(atom_).Weights(lf1)
                                    df1(lf1).Pairs(0).Kind = 1
                                    df1(lf1).Pairs(0).StartRow = atom_
                                    df1(lf1).Pairs(0).Span = lf1
                                    df1(lf1).Pairs(0).IsLocked = True
                                    df1(lf1).Pairs(0).Level = Branches(atom_).Steps(lf1)
                                    df1(lf1).Pairs(0).Remark = "aaa"
                                End If
                                If Branches(atom_).Keys(lf1) = 2 Then
                                    ' BlockStarts tells whether lf1 is the first hour of the
                                    ' double; IsLocked is True only in that case.
                                    If Branches(atom_).BlockStarts(lf1) = True Then
                                        df1(lf1).Pairs(0).IsHidden = True
                                        df1(lf1).Level += 1
                                        df1(lf1).Pairs(0).StartColumn = Branches(atom_).Weights(lf1)
                                        df1(lf1).Pairs(0).Kind = 2
                                        df1(lf1).Pairs(0).StartRow = atom_
                                        df1(lf1).Pairs(0).Span = lf1
                                        df1(lf1).Pairs(0).IsLocked = True
                                        df1(lf1).Pairs(0).Level = Branches(atom_).Steps(lf1)
                                        df1(lf1).Pairs(0).Remark = "bbb"
                                    End If
                                    ' On the second hour of a double, the block is read from the
                                    ' hour before, so Span is lf1 - 1 and both of its hours are
                                    ' reset later.
                                    If Branches(atom_).BlockStarts(lf1) = False Then
                                        df1(lf1).Pairs(0).IsHidden = True
                                        df1(lf1).Level += 1
                                        df1(lf1).Pairs(0).StartColumn = Branches(atom_).Weights(lf1 - 1)
                                        df1(lf1).Pairs(0).Kind = 2
                                        df1(lf1).Pairs(0).StartRow = atom_
                                        df1(lf1).Pairs(0).Span = lf1 - 1
                                        df1(lf1).Pairs(0).IsLocked = False
                                        df1(lf1).Pairs(0).Level = Branches(atom_).Steps(lf1 - 1)
                                        df1(lf1).Pairs(0).Remark = "ccc"
                                    End If
                                End If
                                ' Pair 1 is the teacher's lesson in another section at this hour,
                                ' where Marks says the teacher is busy and Counts gives that
                                ' section. If that section is atom_, it is already pair 0 and is
                                ' skipped.
                                If Teachers(Assignments(t).Hours).Marks(lf1) Then y1 = Teachers(Assignments(t).Hours).Counts(lf1)
                                If y1 = atom_ Then y1 = -1
                                If y1 <> -1 Then
                                    If Branches(y1).Keys(lf1) = 1 Then
                                        df1(lf1).Pairs(1).IsHidden = True
                                        df1(lf1).Level += 1
                                        df1(lf1).Pairs(1).StartColumn = Branches(y1).Weights(lf1)
                                        df1(lf1).Pairs(1).Kind = 1
                                        df1(lf1).Pairs(1).StartRow = y1
                                        df1(lf1).Pairs(1).Span = lf1
                                        df1(lf1).Pairs(1).IsLocked = True
                                        df1(lf1).Pairs(1).Level = Branches(y1).Steps(lf1)
                                        df1(lf1).Pairs(1).Remark = "ddd"
                                    End If
                                    If Branches(y1).Keys(lf1) = 2 Then
                                        If Branches(y1).BlockStarts(lf1) = True Then
                                            df1(lf1).Pairs(1).IsHidden = True
                                            df1(lf1).Level += 1
                                            df1(lf1).Pairs(1).StartColumn = Branches(y1).Weights(lf1)
                                            df1(lf1).Pairs(1).Kind = 2
                                            df1(lf1).Pairs(1).StartRow = y1
                                            df1(lf1).Pairs(1).Span = lf1
                                            df1(lf1).Pairs(1).IsLocked = True
                                            df1(lf1).Pairs(1).Level = Branches(y1).Steps(lf1)
                                            df1(lf1).Pairs(1).Remark = "eee"
                                        End If
                                        If Branches(y1).BlockStarts(lf1) = False Then
                                            df1(lf1).Pairs(1).IsHidden = True
                                            df1(lf1).Level += 1
                                            df1(lf1).Pairs(1).StartColumn = Branches(y1).Weights(lf1 - 1)
                                            df1(lf1).Pairs(1).Kind = 2
                                            df1(lf1).Pairs(1).StartRow = y1
                                            df1(lf1).Pairs(1).Span = lf1 - 1
                                            df1(lf1).Pairs(1).IsLocked = False
                                            df1(lf1).Pairs(1).Level = Branches(y1).Steps(lf1 - 1)
                                            df1(lf1).Pairs(1).Remark = "fff"
                                        End If
                                    End If
                                End If


                                ' Each displaced pair gets a cost in Id from weighted terms on its
                                ' teacher, course and section, and the hour with the lowest sum of
                                ' both Ids is chosen. A pair with nothing to displace keeps Id 0.
                                For lf2 = 0 To 1
                                    df1(lf1).Pairs(lf2).Id = 0
                                    If df1(lf1).Pairs(lf2).IsHidden = True Then

                                        Dim zz11, zz22 As Integer
                                        zz11 = CountAdjacentTeacherSlots(Assignments(df1(lf1).Pairs(lf2).StartColumn).Hours)
                                        zz22 = CountDoubleBlocksOfTeacher(Assignments(df1(lf1).Pairs(lf2).StartColumn).Hours)
                                        ' A teacher with no double blocks divides by 1 instead of
                                        ' 0. With zz11 = 3 and TeacherOpenHoursWeight = 2, that
                                        ' subtracts 6, or 3 when zz22 = 2.
                                        If zz22 = 0 Then
                                            df1(lf1).Pairs(lf2).Id -= TeacherOpenHoursWeight * zz11 / 1
                                        Else
                                            df1(lf1).Pairs(lf2).Id -= TeacherOpenHoursWeight * zz11 / zz22
                                        End If
                                        ' Level minus Plan.Version turns the section's level
                                        ' into a zero-based row of Courses, so a section level
                                        ' below Version indexes out of range.
                                        df1(lf1).Pairs(lf2).Id -= CourseBlocksWeight * Courses(Assignments(df1(lf1).Pairs(lf2).StartColumn).Row).Ends(Branches(df1(lf1).Pairs(lf2).StartRow).Kind - Plan.Version)
                                        ' GetTotalHours takes the assignment index, while the
                                        ' teacher helpers take the teacher index read from
                                        ' Assignments(...).Hours.
                                        df1(lf1).Pairs(lf2).Id += TeacherLoadWeight * GetTotalHours(df1(lf1).Pairs(lf2).StartColumn)


                                        df1(lf1).Pairs(lf2).Id += CourseHoursWeight * Courses(Assignments(df1(lf1).Pairs(lf2).StartColumn).Row).Starts(Branches(df1(lf1).Pairs(lf2).StartRow).Kind - Plan.Version)
                                        df1(lf1).Pairs(lf2).Id += TeacherDoubleBlocksWeight * CountDoubleBlocksOfTeacher(Assignments(df1(lf1).Pairs(lf2).StartColumn).Hours)


                                        Dim yyy As Single
                                        ' Ratio of the teacher's open hours to the assignment's
                                        ' total hours, kept in a Single so the fraction survives;
                                        ' 4 of 16 gives 0.25.
                                        yyy = CountOpenHoursOfTeacher(Assignments(df1(lf1).Pairs(lf2).StartColumn).Hours) / GetTotalHours(df1(lf1).Pairs(lf2).StartColumn)
                                        df1(lf1).Pairs(lf2).Id -= TeacherOpenHoursWeight * yyy
                                        Dim tt_z_ds As Short = 0
                                        ' Counts the course's Days entries flagged 2 among the
                                        ' first Ends entries for the section's level, and adds
                                        ' DoubleBlockWeight for each.
                                        For lf = 0 To Courses(Assignments(df1(lf1).Pairs(lf2).StartColumn).Row).Ends(Branches(df1(lf1).Pairs(lf2).StartRow).Kind - Plan.Version) - 1
                                            If Courses(Assignments(df1(lf1).Pairs(lf2).StartColumn).Row).Days(Branches(df1(lf1).Pairs(lf2).StartRow).Kind - Plan.Version).Flags(lf) = 2 Then tt_z_ds += 1
                                        Next
                                        df1(lf1).Pairs(lf2).Id += DoubleBlockWeight * tt_z_ds
                                        df1(lf1).Pairs(lf2).Id += DoubleBlockWeight * Courses(Assignments(df1(lf1).Pairs(lf2).StartColumn).Row).Starts(Branches(df1(lf1).Pairs(lf2).StartRow).Kind - Plan.Version) / Courses(Assignments(df1(lf1).Pairs(lf2).StartColumn).Row).Ends(Branches(df1(lf1).Pairs(lf2).StartRow).Kind - Plan.Version)
                                        df1(lf1).Pairs(lf2).Id += LessonHoursWeight * Assignments(df1(lf1).Pairs(lf2).StartColumn).Column

                                        Dim yerdirme As Integer = 0
                                        ' yerdirme counts the hours where the displaced teacher's
                                        ' Flags is True, and dividing by CountLessons makes it
                                        ' hours per lesson. 20 hours over 10 lessons subtract 2
                                        ' times TeacherSlackWeight.
                                        For lw = 0 To Week.Count - 1
                                            If Teachers(Assignments(df1(lf1).Pairs(lf2).StartColumn).Hours).Flags(lw) = True Then yerdirme += 1
                                        Next
                                        Dim top_ders_say As Integer
                                        df1(lf1).Pairs(lf2).Id -= TeacherSlackWeight * (yerdirme / CountLessons(Assignments(df1(lf1).Pairs(lf2).StartColumn).Hours, top_ders_say))

                                        df1(lf1).Pairs(lf2).Id += CountDoubleHoursByte(df1(lf1).Pairs(lf2).StartRow) * BranchDoubleHoursWeight

                                        ' Int rounds toward negative infinity. With ScoreDivisor =
                                        ' 100, a score of 250 becomes 2 and a score of -250
                                        ' becomes -3.
                                        df1(lf1).Pairs(lf2).Id = Int(df1(lf1).Pairs(lf2).Id / ScoreDivisor)
                                        ' Only the section's active-hour deduction comes after the
                                        ' Int division, so ScoreDivisor does not scale it.
                                        Dim yyy1 As Integer = 0
                                        For lw = 0 To Week.Count - 1
                                            If Branches(df1(lf1).Pairs(lf2).StartRow).Active(lw) = True Then yyy1 += 1
                                        Next
                                        If df1(lf1).Pairs(lf2).Kind = 1 Then df1(lf1).Pairs(lf2).Id -= yyy1 * BranchOpenHoursWeight
                                        ' A double-hour lesson gets half the open-hour deduction.
                                        ' With 10 open hours and BranchOpenHoursWeight = 4, a single lesson
                                        ' loses 40 and a double loses 20.
                                        If df1(lf1).Pairs(lf2).Kind = 2 Then df1(lf1).Pairs(lf2).Id -= (yyy1 * BranchOpenHoursWeight) / 2


                                    End If
                                Next
                                ' An hour that displaces nothing totals 0, so it is chosen only if
                                ' no candidate scores below 0.
                                tot_points_now = df1(lf1).Pairs(0).Id + df1(lf1).Pairs(1).Id
                                df1(lf1).Total = tot_points_now

                                If df1(lf1).Enabled = True Then
                                    ' The strict comparison keeps the earliest hour when totals
                                    ' tie.
                                    If df1(lf1).Total < tot_this_saat_minpoint Then
                                        tot_this_saat_minpoint = df1(lf1).Total
                                        new_stop_point = df1(lf1).Count
                                    End If
                                End If
                            Else
                                df1(lf1).Note = "Şubenin bu saati açık wercvg değil."
                            End If
                        Else
                            df1(lf1).Note = "çiffffffttttttt..."
                        End If
                    Else
                        df1(lf1).Note = "Öğretmenin bu saati kapalı."
                    End If
                Else
                    df1(lf1).Note = "program_başlamadan_atanan_dersler..."
                End If
            Else
                df1(lf1).Note = neden_bos
            End If
        Next
        Dim tot_point_now_no As Integer = 0
        Dim tot_point_not_now_no As Short = 0
        Dim ne As String = ""
        SingleSlotScores(0).Initialize()
        SingleSlotScores(1).Initialize()
        ' SingleSlotScores(0) receives each hour's total and whether it was a candidate. The
        ' step-by-step grid colours its rows from it.
        For lf1 = 0 To 49
            SingleSlotScores(0).Entries(lf1).IsBusy = False
            SingleSlotScores(0).Entries(lf1).IsFixed = False
            SingleSlotScores(1).Entries(lf1).IsBusy = False
            SingleSlotScores(1).Entries(lf1).IsFixed = False
        Next
        ' Builds the summary dialog text, one line per hour: the hour, whether it is a candidate,
        ' its total, its note and how many lessons it would displace.
        For lf1 = 0 To 49
            ne = ne & df1(lf1).Count & "   " & df1(lf1).Enabled & "   " & df1(lf1).Total & df1(lf1).Note & "  yerinden oacakların syısı: " & df1(lf1).Level & vbCr
            ' A separator line follows hours 7, 17, 27, 37 and 47.
            If lf1 Mod 10 = 7 Then ne = ne & "-----------------" & vbCr

            ' All 50 records are counted, so hours beyond Count are reported among the
            ' rejected ones. With 40 hours and 12 candidates, the dialog shows 12 and 38.
            If df1(lf1).Enabled = True Then tot_point_now_no += 1 Else tot_point_not_now_no += 1
            SingleSlotScores(0).Entries(lf1).Index = df1(lf1).Total
            SingleSlotScores(0).Entries(lf1).IsFixed = df1(lf1).Enabled
        Next
        ' The closing lines add the chosen hour (-1 when none), its total, and the candidate and
        ' rejected counts.
        ne = ne & new_stop_point & "  " & tot_this_saat_minpoint
        ne = ne & "        Doğru Sayısı= " & tot_point_now_no
        ne = ne & "        Yalnış Sayısı= " & tot_point_not_now_no

        If ShowStepDialogs Then
            ' The grid gets one row per hour and one column per section, starting at column 2,
            ' before RenderGrid and ColorRankedRows run.
            ScheduleGrid.Clear()
            ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
            ScheduleGrid.set_MergeCol(0, True)
            For lf4 = 0 To 49
                ScheduleGrid.set_TextMatrix(lf4 + 1, 1, lf4 & ". Saat")
            Next
            For lf1 = 0 To Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + lf1, Branches(lf1).Title)
            Next
            RenderGrid(1, "klo...")
            ColorRankedRows(atom_, SingleSlotScores(0), 6)
        End If
        If ShowStepDialogs Then
            ' Answering No switches ShowStepDialogs off for the rest of this call and for every
            ' later call until it is set again.
            bb_x_ogretmen = MsgBox(ne, MsgBoxStyle.YesNoCancel)
            If bb_x_ogretmen = MsgBoxResult.No Then ShowStepDialogs = False
            If bb_x_ogretmen = MsgBoxResult.Yes Then ShowFixedWarning()
        End If

        ' Marking the chosen hour stops a nested call on this row from choosing it again. The
        ' marks last until a call on this row returns, because every exit clears all 50.
        If new_stop_point <> -1 Then ClassRows(this_x).Sunday(new_stop_point) = True
        ' With no candidate, the call fails before any ResetSlot or AppState call, after clearing
        ' this row's marks and resetting ChainLength and the shared counters.
        If new_stop_point = -1 Then
            Counter16 = 0
            stay = False
            ClassRows(this_x).IsOpen = False
            For lw = 0 To 49
                ClassRows(this_x).Sunday(lw) = False
            Next
            Counter5 = 0
            ChainLength = 0
            Counter11 = 0
            Counter10 = 0
            Return stay
        End If
        Dim lsp As Integer
        lsp = 0
        ' lsp counts the pairs to displace, 0 to 2, and EnterNesting is called once for each.
        For lf1 = 0 To 1
            If df1(new_stop_point).Pairs(lf1).IsHidden Then
                lsp += 1
                Call EnterNesting()
            End If
        Next
        ' These hold MsgBox results and stay 0 when dialogs are off, so the checks against 6, the
        ' value of MsgBoxResult.Yes, fire only after a Yes answer.
        Dim x1, x2, x3, x4, x5 As Short



        If ShowStepDialogs = True Then x1 = MsgBox("yerinden olanların sayısı." & lsp, MsgBoxStyle.YesNoCancel)
        If x1 = 6 Then ShowFixedWarning()

        If ShowStepDialogs = True Then x2 = MsgBox(Branches(atom_).Title & "   " & new_stop_point & "   yerine yerleşecek...", MsgBoxStyle.YesNoCancel)
        If x2 = 6 Then ShowFixedWarning()

        ' Each displaced lesson's start hour is marked in its own ClassRows entry, so a nested
        ' TryPlaceLesson on that entry skips it, and then its slots are reset. A double resets
        ' Span and Span + 1, and its last argument is True only on the second slot.
        For lf1 = 0 To 1
            If df1(new_stop_point).Pairs(lf1).IsHidden Then
                ClassRows(df1(new_stop_point).Pairs(lf1).Level).Sunday(df1(new_stop_point).Pairs(lf1).Span) = True
                If ShowStepDialogs = True Then x5 = MsgBox("forever=" & ChainLength & "   " & Branches(df1(new_stop_point).Pairs(lf1).StartRow).Title & " şubesi " & df1(new_stop_point).Pairs(lf1).Span & " yerine " & Assignments(df1(new_stop_point).Pairs(lf1).StartColumn).Room & "  " & Teachers(Assignments(df1(new_stop_point).Pairs(lf1).StartColumn).Hours).Subject & " yerinden olacak... Case====" & df1(new_stop_point).Pairs(lf1).Kind & "Atom=" & df1(new_stop_point).Pairs(lf1).Level, MsgBoxStyle.YesNoCancel)
                If x5 = 6 Then ShowFixedWarning()
                If df1(new_stop_point).Pairs(lf1).Kind = 1 Then
                    ResetSlot(df1(new_stop_point).Pairs(lf1).Span, df1(new_stop_point).Pairs(lf1).StartRow, df1(new_stop_point).Pairs(lf1).StartColumn, "iptal_et_case1_senaryo122_bbb_" & Str(op_sum_stay), True)
                    If ShowStepDialogs = True Then RenderGrid(1, "belekli")
                End If
                If df1(new_stop_point).Pairs(lf1).Kind = 2 Then
                    ResetSlot(df1(new_stop_point).Pairs(lf1).Span, df1(new_stop_point).Pairs(lf1).StartRow, df1(new_stop_point).Pairs(lf1).StartColumn, "iptal_et_case1_senaryo122_ccc_" & Str(op_sum_stay), False)
                    ResetSlot(df1(new_stop_point).Pairs(lf1).Span + 1, df1(new_stop_point).Pairs(lf1).StartRow, df1(new_stop_point).Pairs(lf1).StartColumn, "iptal_et_case1_senaryo122_ddd" & Str(op_sum_stay), True)
                    If ShowStepDialogs = True Then RenderGrid(1, "belekli")
                End If
            End If
        Next

        If ShowStepDialogs = True Then x3 = MsgBox("Yerinden olanlar tamammmmm...", MsgBoxStyle.YesNoCancel)
        If x3 = 6 Then ShowFixedWarning()

        If ShowStepDialogs = True Then x4 = MsgBox("forever=" & ChainLength & "   " & Branches(atom_).Title & " şubesi " & Teachers(Assignments(t).Hours).Subject & "  " & Assignments(t).Room, MsgBoxStyle.YesNoCancel)
        If x4 = 6 Then ShowFixedWarning()

        ' AppState runs only after every displaced slot at the chosen hour has gone through
        ' ResetSlot, and it takes the section's Locks value for that hour.
        AppState(df1(new_stop_point).Count, atom_, t, 1, True, Branches(atom_).Locks(df1(new_stop_point).Count), "case1_senaryo122_eee_" & Str(op_sum_stay), this_x)
        Counter5 -= 1

        ' Both flags start True, so a pair with nothing displaced counts as re-placed.
        ok(0) = True
        ok(1) = True

        ' The pair with the higher Id is re-placed first, and pair 0 goes first on a tie, so Ids 5
        ' and -3 handle pair 0 first. Kind 2 goes to ResolveCaseTwo, Kind 1 recurses, and
        ' LogPlacement records each success.
        If df1(new_stop_point).Pairs(0).Id >= df1(new_stop_point).Pairs(1).Id Then
            If df1(new_stop_point).Pairs(0).IsHidden Then
                If df1(new_stop_point).Pairs(0).Kind = 2 Then
                    ok(0) = ResolveCaseTwo(df1(new_stop_point).Pairs(0).StartRow, df1(new_stop_point).Pairs(0).StartColumn, df1(new_stop_point).Pairs(0).Level, send_return)
                    If ok(0) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(0).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(0).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(0).StartColumn).Room, 3, df1(new_stop_point).Pairs(0).Span, df1(new_stop_point).Pairs(0).Kind)
                End If
                If df1(new_stop_point).Pairs(0).Kind = 1 Then
                    ok(0) = TryPlaceLesson(df1(new_stop_point).Pairs(0).StartColumn, df1(new_stop_point).Pairs(0).StartRow, df1(new_stop_point).Pairs(0).Level, "case1_senaryo122_klsdpo")
                    If ok(0) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(0).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(0).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(0).StartColumn).Room, 3, df1(new_stop_point).Pairs(0).Span, df1(new_stop_point).Pairs(0).Kind)
                End If
            End If

            If df1(new_stop_point).Pairs(1).IsHidden Then
                If df1(new_stop_point).Pairs(1).Kind = 2 Then
                    ok(1) = ResolveCaseTwo(df1(new_stop_point).Pairs(1).StartRow, df1(new_stop_point).Pairs(1).StartColumn, df1(new_stop_point).Pairs(1).Level, send_return)
                    If ok(1) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(1).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(1).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(1).StartColumn).Room, 3, df1(new_stop_point).Pairs(1).Span, df1(new_stop_point).Pairs(1).Kind)
                End If
                If df1(new_stop_point).Pairs(1).Kind = 1 Then
                    ok(1) = TryPlaceLesson(df1(new_stop_point).Pairs(1).StartColumn, df1(new_stop_point).Pairs(1).StartRow, df1(new_stop_point).Pairs(1).Level, "case1_senaryo122_klsdpo")
                    If ok(1) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(1).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(1).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(1).StartColumn).Room, 3, df1(new_stop_point).Pairs(1).Span, df1(new_stop_point).Pairs(1).Kind)
                End If
            End If
        Else
            ' Same steps in the opposite order, used when pair 1's Id is higher.
            If df1(new_stop_point).Pairs(1).IsHidden Then
                If df1(new_stop_point).Pairs(1).Kind = 2 Then
                    ok(1) = ResolveCaseTwo(df1(new_stop_point).Pairs(1).StartRow, df1(new_stop_point).Pairs(1).StartColumn, df1(new_stop_point).Pairs(1).Level, send_return)
                    If ok(1) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(1).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(1).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(1).StartColumn).Room, 3, df1(new_stop_point).Pairs(1).Span, df1(new_stop_point).Pairs(1).Kind)
                End If
                If df1(new_stop_point).Pairs(1).Kind = 1 Then
                    ok(1) = TryPlaceLesson(df1(new_stop_point).Pairs(1).StartColumn, df1(new_stop_point).Pairs(1).StartRow, df1(new_stop_point).Pairs(1).Level, "case1_senaryo122_klsdpo")
                    If ok(1) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(1).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(1).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(1).StartColumn).Room, 3, df1(new_stop_point).Pairs(1).Span, df1(new_stop_point).Pairs(1).Kind)
                End If
            End If
            If df1(new_stop_point).Pairs(0).IsHidden Then
                If df1(new_stop_point).Pairs(0).Kind = 2 Then
                    ok(0) = ResolveCaseTwo(df1(new_stop_point).Pairs(0).StartRow, df1(new_stop_point).Pairs(0).StartColumn, df1(new_stop_point).Pairs(0).Level, send_return)
                    If ok(0) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(0).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(0).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(0).StartColumn).Room, 3, df1(new_stop_point).Pairs(0).Span, df1(new_stop_point).Pairs(0).Kind)
                End If
                If df1(new_stop_point).Pairs(0).Kind = 1 Then
                    ok(0) = TryPlaceLesson(df1(new_stop_point).Pairs(0).StartColumn, df1(new_stop_point).Pairs(0).StartRow, df1(new_stop_point).Pairs(0).Level, "case1_senaryo122_klsdpo")
                    If ok(0) = True Then LogPlacement(Branches(df1(new_stop_point).Pairs(0).StartRow).Title, Teachers(Assignments(df1(new_stop_point).Pairs(0).StartColumn).Hours).Subject, Assignments(df1(new_stop_point).Pairs(0).StartColumn).Room, 3, df1(new_stop_point).Pairs(0).Span, df1(new_stop_point).Pairs(0).Kind)
                End If

            End If

        End If


        ' Both outcomes clear IsOpen and all visited marks for this row. A nested call that
        ' returns on the same row index has already cleared that row's marks too.
        If ok(0) = True And ok(1) = True Then
            stay = True
            ' Success gives back this call's step of ChainLength, while failures keep counting toward
            ' the MaxChainLength limit.
            ChainLength -= 1
            ClassRows(this_x).IsOpen = False
            For lw = 0 To 49
                ClassRows(this_x).Sunday(lw) = False
            Next
        Else
            ' Failure zeroes Counter15 but keeps ChainLength raised.
            stay = False
            Counter15 = 0
            ClassRows(this_x).IsOpen = False
            For lw = 0 To 49
                ClassRows(this_x).Sunday(lw) = False
            Next
        End If

        Return stay
    End Function

End Class
