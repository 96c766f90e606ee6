' Places a lesson as a two-hour block in a class branch by moving lessons that are in the way, and
' runs a check before placement that no teacher has too many double blocks. The three swap
' functions share one pattern. Each scans adjacent hour pairs and tests the branch with
' IsSlotAvailable and the teacher with CheckTeacherConflict. It then looks for new hours for each
' lesson it displaces. Only when a whole chain of checks passes does it call ResetSlot on the old
' hours and AppState for the new ones (2 for the block, 1 for moved lessons), then return True at
' once. TryPlaceLesson drives one placement through a direct attempt, a fixed list of fallbacks
' and a final attempt, sharing IsInPlacementChain, ChainLength and ChainLogId with the calls made
' during it, and WaitForAcknowledge pumps messages until Flag20 is set by other code.
Partial Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' Places lesson ve_ogr_no_s as a block on hours i and i + 1 of branch ve_s_no_s when one of
    ''' those hours holds a single lesson that can move elsewhere. The first pass treats the
    ''' occupied hour as i and the second as i + 1. The displaced lesson needs a new hour clu in the
    ''' same branch, and a lesson with the same teacher index at clu in some branch cls must also
    ''' move, to an hour clv. Returns False when no hour pair completes this chain.
    ''' </summary>
    Public Function TryResolveSwapConflicts(ByVal ve_s_no_s As Integer, ByVal ve_ogr_no_s As Integer, ByVal ve_gun As Integer) As Boolean

        ' Stays False unless a full chain below succeeds; each success path sets True and exits at
        ' once, so the second pass runs only when the first found nothing.
        TryResolveSwapConflicts = False
        Dim i As Integer
        Dim ogr_drs As Integer
        Dim clq As Integer
        Dim S2O2I1 As Integer = -1
        Dim med_crq As Integer
        Dim med_ogr_drs As Integer
        Dim med_Xs As Integer
        Dim yard_mesaj As String
        Dim cld As Integer
        Dim clr As Integer
        Dim cls As Integer
        Dim clu As Integer
        Dim clv As Integer
        Dim clx As Integer
        Dim cly As Integer

        ' Stops at Count - 2 so i + 1 is always a valid hour. In this pass the single lesson
        ' to move sits at i, and the new block takes i and i + 1.
        For i = 0 To ScheduleData.Week.Count - 2
            ' Reset for each i so that a result from an earlier hour cannot let this hour through;
            ' it becomes -1 only when the branch check and the teacher check below both pass.
            med_Xs = 0

            ' Only a marked hour holding a lesson whose Keys value is 1 is a candidate for moving;
            ' any other hour leaves med_Xs at 0 and the loop goes on to the next i.
            If ScheduleData.Branches(ve_s_no_s).Marks(i) = True Then
                If ScheduleData.Branches(ve_s_no_s).Keys(i) = 1 Then
                    yard_mesaj = "Şubenin bu saati uygun değil."

                    ' The branch must be able to take the new lesson at i + 1; if not, GoTo ikici
                    ' jumps to the loop's Next and the next hour pair is tried.
                    If IsSlotAvailable(i + 1, i + 1, ve_s_no_s, "case2_senaryo01_fgh123", ve_ogr_no_s, yard_mesaj) = False Then GoTo ikici
                    ' clx and med_crq are the lesson at i and its Steps value; AppState writes
                    ' them back at the new hour clu, so the moved lesson keeps its own Steps
                    ' value.
                    clx = ScheduleData.Branches(ve_s_no_s).Weights(i)
                    med_crq = ScheduleData.Branches(ve_s_no_s).Steps(i)

                    'eğer öğretmen aynıysa
                    If ScheduleData.Teachers(ScheduleData.Assignments(clx).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then
                        ' Teachers are matched by Teachers name, not by index. If the lesson at i
                        ' already belongs to the same teacher, that hour is being handed back to
                        ' them, so only i + 1 is checked. Otherwise both hours are checked.
                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                        If CheckTeacherConflict(i + 1, i + 1, ve_ogr_no_s, "case2_senaryo01_opz", yard_mesaj) Then
                            med_Xs = -1
                        End If
                    Else
                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                        If CheckTeacherConflict(i, i + 1, ve_ogr_no_s, "case2_senaryo01_şlr", yard_mesaj) Then med_Xs = -1
                    End If
                End If
            End If


            ' Reached only when, for this i, the branch passed at i + 1 and the teacher check for
            ' the new lesson returned True.
            If med_Xs <> 0 Then

                ' clr is the teacher index of the lesson at i, matched below against lessons in
                ' all branches at hour clu.
                clr = ScheduleData.Assignments(ScheduleData.Branches(ve_s_no_s).Weights(i)).Hours
                cld = ScheduleData.Branches(ve_s_no_s).Steps(i)

                ' Tries every hour of the week as the new hour clu for the displaced lesson clx,
                ' in the same branch ve_s_no_s.
                For clu = 0 To ScheduleData.Week.Count - 1

                    yard_mesaj = "Şubenin bu saati uygun değil."
                    ' An hour where the branch cannot take clx is skipped through cls1, which is
                    ' the last statement of this loop.
                    If IsSlotAvailable(clu, clu, ve_s_no_s, "case2_senaryo01_ssğ", clx, yard_mesaj) = False Then GoTo cls1
                    ' clu may not be i + 1, which the new block takes; clu equal to i is not
                    ' excluded here.
                    If clu <> i + 1 Then
                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                        If CheckTeacherConflict(clu, clu, clx, "case2_senaryo01_fghi", yard_mesaj) Then
                            ' Scans every branch, ve_s_no_s included, for a single lesson at clu
                            ' whose assignment has teacher index clr.
                            For cls = 0 To ScheduleData.Plan.BranchCount - 1
                                'eğer diğer subelerde ayni öğretmen ayni saatte derse girecekse
                                If ScheduleData.Branches(cls).Marks(clu) = True Then
                                    If ScheduleData.Assignments(ScheduleData.Branches(cls).Weights(clu)).Hours = clr Then
                                        If ScheduleData.Branches(cls).Keys(clu) = 1 Then
                                            ' ogr_drs and med_ogr_drs are that other lesson and
                                            ' its Steps value; this lesson is the one moved to
                                            ' clv.
                                            ogr_drs = ScheduleData.Branches(cls).Weights(clu)
                                            med_ogr_drs = ScheduleData.Branches(cls).Steps(clu)
                                            ' bu durumda öğretmenin o saatine bakacağım...
                                            For clv = 0 To ScheduleData.Week.Count - 1
                                                yard_mesaj = "Şubenin bu saati uygun değil."
                                                If IsSlotAvailable(clv, clv, cls, "case2_senaryo01_rrcc", ogr_drs, yard_mesaj) Then
                                                    If clv <> i Then

                                                        yard_mesaj = "Öğretmenin bu saati uygun değil."

                                                        If CheckTeacherConflict(clv, clv, ogr_drs, "case2_senaryo01_azse", yard_mesaj) Then
                                                            ' şubenin ve öğretmenin o saati uygunsa onları yapacağım.
                                                            clq = cly
                                                            ' ResetSlot is called for the two old hours of the
                                                            ' moved lessons, i in this branch and clu in branch
                                                            ' cls, before AppState writes the four new entries.
                                                            ' Example: with i = 2, the new lesson takes hours 2
                                                            ' and 3, clx goes to clu and ogr_drs to clv in
                                                            ' branch cls.
                                                            ResetSlot(i, ve_s_no_s, clx, "case2_senaryo01-dwert", True)
                                                            ResetSlot(clu, cls, ogr_drs, "case2_senaryo01-ekl", True)
                                                            ' The new lesson is written with 2 and True at i,
                                                            ' then 2 and False at i + 1, both with ve_gun; the
                                                            ' two moved lessons follow with 1 and their own
                                                            ' Steps values.
                                                            AppState(i, ve_s_no_s, ve_ogr_no_s, 2, True, ScheduleData.Branches(ve_s_no_s).Aliases(i), "case2_senaryo01-adfdfw", ve_gun)
                                                            AppState(i + 1, ve_s_no_s, ve_ogr_no_s, 2, False, ScheduleData.Branches(ve_s_no_s).Aliases(i + 1), "case2_senaryo01-bert", ve_gun)
                                                            AppState(clu, ve_s_no_s, clx, 1, True, ScheduleData.Branches(ve_s_no_s).Aliases(clu), "case2_senaryo01-certy", med_crq)
                                                            AppState(clv, cls, ogr_drs, 1, True, ScheduleData.Branches(ve_s_no_s).Aliases(i), "case2_senaryo01-dmööööö", med_ogr_drs)
                                                            TryResolveSwapConflicts = True
                                                            Exit Function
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
' Label at the end of the clu loop body, so GoTo cls1 continues with the next clu.
cls1:
                Next
            End If
' Label at the end of the i loop body, so GoTo ikici continues with the next hour pair.
ikici:
        Next


        ' Second pass, mirroring the first with the two hours swapped: the lesson to move sits at
        ' i + 1 and the branch must be free at i. With 8 hours, i runs 0 to 6, giving pairs (0,1)
        ' up to (6,7).
        For i = 0 To ScheduleData.Week.Count - 2
            med_Xs = 0
            ' The candidate here is the lesson at i + 1, again only when it is marked and its Keys
            ' value is 1.
            If ScheduleData.Branches(ve_s_no_s).Marks(i + 1) = True Then
                If ScheduleData.Branches(ve_s_no_s).Keys(i + 1) = 1 Then
                    yard_mesaj = "Şubenin bu saati uygun değil."
                    ' Here the branch is checked at i, the hour the block needs besides the
                    ' occupied one; a failure skips to cık2s.
                    If IsSlotAvailable(i, i, ve_s_no_s, "case2_senaryo01_cvbnm", ve_ogr_no_s, yard_mesaj) = False Then GoTo cık2s
                    'BURASI KRİTİK ÇÜNKÜ ŞUBE BİR SONRAKİNDEKİ DERSİ ALIYOR
                    clx = ScheduleData.Branches(ve_s_no_s).Weights(i + 1)
                    med_crq = ScheduleData.Branches(ve_s_no_s).Steps(i + 1)
                    ' As in the first pass, a lesson at i + 1 with the same teacher name needs
                    ' only i checked for the teacher; otherwise both i and i + 1 are checked.
                    If ScheduleData.Teachers(ScheduleData.Assignments(clx).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then
                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                        If CheckTeacherConflict(i, i, ve_ogr_no_s, "case2_senaryo01_fgii", yard_mesaj) Then
                            med_Xs = -1
                        End If
                    Else
                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                        If CheckTeacherConflict(i, i + 1, ve_ogr_no_s, "case2_senaryo01_dfğz", yard_mesaj) Then
                            med_Xs = -1
                        End If
                    End If
                End If
            End If

            If med_Xs <> 0 Then

                ' clx is read again from i + 1; med_crq still holds the Steps value read above for
                ' the same hour.
                clr = ScheduleData.Assignments(ScheduleData.Branches(ve_s_no_s).Weights(i + 1)).Hours
                clx = ScheduleData.Branches(ve_s_no_s).Weights(i + 1)

                For clu = 0 To ScheduleData.Week.Count - 1

                    yard_mesaj = "Şubenin bu saati uygun değil."
                    If IsSlotAvailable(clu, clu, ve_s_no_s, "case2_senaryo01_ggpp", clx, yard_mesaj) = False Then GoTo cmd1
                    ' clu may not be i, the hour the new block takes in this pass.
                    If clu <> i Then
                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                        If CheckTeacherConflict(clu, clu, clx, "case2_senaryo01_fgzo", yard_mesaj) Then
                            ' Same scan as in the first pass: any branch with a single lesson at
                            ' clu whose assignment has teacher index clr.
                            For cls = 0 To ScheduleData.Plan.BranchCount - 1

                                'eğer diğer subelerde ayni öğretmen ayni saatte derse girecekse
                                If ScheduleData.Branches(cls).Marks(clu) = True Then
                                    If ScheduleData.Assignments(ScheduleData.Branches(cls).Weights(clu)).Hours = clr Then
                                        If ScheduleData.Branches(cls).Keys(clu) = 1 Then
                                            ogr_drs = ScheduleData.Branches(cls).Weights(clu)
                                            med_ogr_drs = ScheduleData.Branches(cls).Steps(clu)
                                            ' bu durumda öğretmenin o saatine bakacağım...
                                            For clv = 0 To ScheduleData.Week.Count - 1
                                                yard_mesaj = "Şubenin bu saati uygun değil."
                                                If IsSlotAvailable(clv, clv, cls, "case2_senaryo01_edşl", ogr_drs, yard_mesaj) Then
                                                    ' clv may not be i + 1, the other hour of the block
                                                    ' in this pass.
                                                    If clv <> i + 1 Then
                                                        yard_mesaj = "Öğretmenin bu saati uygun değil."

                                                        If CheckTeacherConflict(clv, clv, ogr_drs, "case2_senaryo01_rtzü", yard_mesaj) Then
                                                            ' şubenin ve öğretmenin o saati uygunsa onları yapacağım.
                                                            clq = cly
                                                            ' ResetSlot is called on i + 1 in this branch and on
                                                            ' clu in branch cls, then the same four AppState
                                                            ' entries as in the first pass are written.
                                                            ResetSlot(i + 1, ve_s_no_s, clx, "case2_senaryo01_gtyo", True)
                                                            ResetSlot(clu, cls, ogr_drs, "case2_senaryo01_bşwe", True)
                                                            AppState(i, ve_s_no_s, ve_ogr_no_s, 2, True, ScheduleData.Branches(ve_s_no_s).Aliases(i), "case2_senaryo01_e", ve_gun)
                                                            AppState(i + 1, ve_s_no_s, ve_ogr_no_s, 2, False, ScheduleData.Branches(ve_s_no_s).Aliases(i + 1), "case2_senaryo01_f", ve_gun)
                                                            AppState(clu, ve_s_no_s, clx, 1, True, ScheduleData.Branches(ve_s_no_s).Aliases(clu), "case2_senaryo01_g", med_crq)
                                                            AppState(clv, cls, ogr_drs, 1, True, ScheduleData.Branches(ve_s_no_s).Aliases(i + 1), "case2_senaryo01_h", med_ogr_drs)
                                                            TryResolveSwapConflicts = True
                                                            Exit Function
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
' Label at the end of the clu loop body; GoTo cmd1 tries the next clu.
cmd1:
                Next
            End If
' Label at the end of the i loop body; GoTo cık2s tries the next hour pair.
cık2s:
        Next
    End Function


    '-------------------
    Public Function TryPlaceLesson(ByVal se_tch_no As Integer, ByVal se_sub_no As Integer, ByVal se_day_no As Integer, ByVal yerlesti_msg As String) As Boolean

        Dim yard_mesaj As String
        Dim zorunlu_girdim As Boolean = False
        Dim girsinmi As Boolean = False
        Dim cevap As Integer
        Dim sınıf_bes As Integer
        Dim dugumlere_bakildi_cikarsam As Integer

        ' The trace goes to file number 112 only when IsTraceFileEnabled is set, and logs
        ' ChainLength as it stands on entry.
        If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "case1_senaryolar " + CStr(ChainLength))
        ' When ChainLength is greater than MaxChainLength, every attempt below is skipped and only the
        ' exit handling runs.
        TryPlaceLesson = False

        '3 SENARYO BİRLEŞTİRDİM.
        If ChainLength > MaxChainLength Then
        Else

            ' Only the outermost call sees IsInPlacementChain as False; zorunlu_girdim records
            ' this so the cleanup at the end runs in this call and not in the calls made while the
            ' chain is open.
            If IsInPlacementChain = False Then
                ' The switches turned on here are not turned off by the cleanup below, so they
                ' stay on for later placements.
                If se_day_no > DebugAtomThreshold Then
                    OverrideCheckBox.Checked = True
                    ShowStepDialogs = True
                End If
                zorunlu_girdim = True
                IsInPlacementChain = True
                If ShowChainMessages Then MsgBox("Dögüler Silsilesine 11111111 ilk giriş!")
                ' Int(Rnd() * 1000) is 0 to 999, so ChainLogId is 1 to 1000. It is drawn once per
                ' outermost call. Every call made during it reuses it in the last attempt.
                ChainLogId = CShort(1 + Int(Rnd() * 1000))
            End If

            If zorunlu_girdim = True Then
                girsinmi = True
            End If

            'senaryo1 öncelikle kendi dögüsüne girmeli....
            If Me.TryPlaceLesson(se_sub_no, se_tch_no, 0, 0, se_day_no) = True Then
                TryPlaceLesson = True
                If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "nnormal_case1 " + CStr(ChainLength))
                yard_mesaj = "sddfhzx"
            Else
                ' Fallbacks run only with UseCaseOneFallbacks set, in this fixed order. The first one that
                ' returns True jumps to cıkk and skips the rest, including the final attempt. The
                ' last two also need UseExtraCaseOneFallbacks.
                If UseCaseOneFallbacks = True Then
                    ' Fallbacks receive the numbers in this method's own order: assignment,
                    ' branch, then se_day_no.
                    If TryMoveLessonToFreeSlot(se_tch_no, se_sub_no, se_day_no) Then
                        TryPlaceLesson = True
                        If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "boşlukları_doldur_case1 " + CStr(ChainLength))
                        yard_mesaj = "pıgsl"
                        GoTo cıkk
                    ElseIf TrySwapSingleHour(se_tch_no, se_sub_no, se_day_no) <> 0 Then
                        TryPlaceLesson = True
                        If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "şubenin_başka_yerine_yerleştirelebildimi_case1 " + CStr(ChainLength))
                        yard_mesaj = "wefdgf"
                        GoTo cıkk
                    ElseIf TryReassignSlot(se_tch_no, se_sub_no, se_day_no) Then
                        TryPlaceLesson = True
                        If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "case1_senaryo1 " + CStr(ChainLength))
                        yard_mesaj = "ngaoDS"
                        GoTo cıkk
                    ElseIf TryPlaceScenarioFour(se_tch_no, se_sub_no, se_day_no) Then
                        TryPlaceLesson = True
                        If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "case1_senaryo4 " + CStr(ChainLength))
                        yard_mesaj = "IODKFG"
                        GoTo cıkk
                    ElseIf TryPlaceScenarioFive(se_tch_no, se_sub_no, se_day_no) Then
                        TryPlaceLesson = True
                        If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "case1_senaryo5 " + CStr(ChainLength))
                        yard_mesaj = "WEWES"
                        GoTo cıkk
                    ElseIf UseExtraCaseOneFallbacks = True Then
                        'ARA GÜNLERE BAK
                        If TryReorganiseLessons(se_tch_no, se_sub_no, se_day_no) Then
                            TryPlaceLesson = True
                            GoTo cıkk
                        ElseIf TryReplaceLesson(se_tch_no, se_sub_no, se_day_no) Then
                            TryPlaceLesson = True
                            GoTo cıkk
                        End If
                    End If
                End If

                ' Reached when the direct attempt and every enabled fallback failed. This also
                ' happens whenever UseCaseOneFallbacks is False.
                If ShowStepDialogs Then
                    cevap = MsgBox("girildi.case1", MsgBoxStyle.YesNoCancel)
                End If

                ' cevap stays 0 when no dialog was shown; 6 is the MsgBoxResult.Yes value, so
                ' ShowFixedWarning runs only after a Yes answer.
                If cevap = 6 Then ShowFixedWarning()

                ' Final attempt, passing the day and the ChainLogId drawn at the outermost entry.
                If Me.TryPlaceLesson(se_sub_no, se_tch_no, se_day_no, ChainLogId, "case1_senaryolar") Then
                    TryPlaceLesson = True
                    yard_mesaj = "shajj_asd"
                End If
            End If
        End If

' Fallback successes jump here, and the direct and final attempts fall through to it, as does the
' case where the ChainLength guard skipped everything; the code below runs on success and failure
' alike.
cıkk:
        ' Shown only for this exact tag and only with ShowStepDialogs set.
        If yerlesti_msg = "case1_senaryo122_fgascv" And ShowStepDialogs Then

            MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(se_tch_no).Hours).Subject + " öğretmeni " + ScheduleData.Branches(se_sub_no).Title + _
                   " şubesine yerleştirildi... forti_net" + CStr(se_day_no) + " numaralı atom")
        End If

        ' These resets run in the call that set IsInPlacementChain, whether placement succeeded or not.
        ' Counters built up during the search survive until then.
        If zorunlu_girdim Then
            IsInPlacementChain = False

            If ShowChainMessages Then MsgBox("çıkıldıııııııııı 11111111111111111")

            ' A new outermost call after this one starts with ChainLength and these three counters
            ' at zero.
            ChainLength = 0
            Counter11 = 0
            Counter10 = 0
            Counter5 = 0

        End If

        If girsinmi Then
            For sub_ldq As Integer = 0 To se_day_no Step 1
                For ders_q3 As Integer = 0 To 49 Step 1
                    If ScheduleData.ClassRows(se_day_no).Sunday(ders_q3) Then
                        sınıf_bes = dugumlere_bakildi_cikarsam
                    End If
                Next
            Next
        End If
    End Function


    ''' <summary>
    ''' Places the new lesson as a block on i and i + 1 of branch ve_s_no_s by moving a lesson from
    ''' some branch to another hour clt of that branch. The moved lesson must be marked, have Keys
    ''' 1, be unlocked, and have a teacher with the same name as the new lesson's teacher. The first
    ''' pass moves such a lesson out of hour i and the second out of i + 1. Returns False when no
    ''' pair works.
    ''' </summary>
    Public Function TryPlaceSwappedLesson(ByVal ve_s_no_s As Integer, ByVal ve_ogr_no_s As Integer, ByVal ve_gun As Integer) As Boolean
        TryPlaceSwappedLesson = False
        Dim i As Integer
        Dim clq As Integer
        Dim clt As Integer
        Dim ogr_drs As Integer
        Dim med_ogr_drs As Integer
        Dim yard_mesaj As String

        For i = 0 To ScheduleData.Week.Count - 2

            yard_mesaj = "Şubenin bu saati uygun değil."
            ' A single call checks the branch for both hours of the block, i to i + 1; failure
            ' skips to cık.
            If IsSlotAvailable(i, i + 1, ve_s_no_s, "case2_senaryo02aaa", ve_ogr_no_s, yard_mesaj) = False Then GoTo cık
            yard_mesaj = "Öğretmenin bu saati uygun değil."

            ' Pass one goes on only when CheckTeacherConflict returns False for i and True for i +
            ' 1; any other combination skips this i.
            If CheckTeacherConflict(i, i, ve_ogr_no_s, "case2_senaryo02bbb", yard_mesaj) Then GoTo cık
            yard_mesaj = "Öğretmenin bu saati uygun değil."
            If CheckTeacherConflict(i + 1, i + 1, ve_ogr_no_s, "case2_senaryo02ccc", yard_mesaj) = False Then

                GoTo cık

            Else

                ' Scans every branch, ve_s_no_s included, for the same-named teacher's lesson at
                ' hour i.
                For clq = 0 To ScheduleData.Plan.BranchCount - 1

                    'şubelere bakıyorum......
                    If ScheduleData.Branches(clq).Marks(i) = True Then
                        If ScheduleData.Branches(clq).Keys(i) = 1 Then
                            ' A lesson with Locks set is not chosen here.
                            If ScheduleData.Branches(clq).Locks(i) = False Then
                                If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(clq).Weights(i)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then
                                    ogr_drs = ScheduleData.Branches(clq).Weights(i)
                                    med_ogr_drs = ScheduleData.Branches(clq).Steps(i)

                                    ' Tries every hour of branch clq as the new hour clt for that
                                    ' lesson.
                                    For clt = 0 To ScheduleData.Week.Count - 1
                                        'bakacağım saat eğer burası değilse
                                        If clt <> i + 1 Then
                                            yard_mesaj = "Şubenin bu saati uygun değil."
                                            If IsSlotAvailable(clt, clt, clq, "case2_senaryo02ddd", ogr_drs, yard_mesaj) Then
                                                yard_mesaj = "Öğretmenin bu saati uygun değil."

                                                If CheckTeacherConflict(clt, clt, ogr_drs, "case2_senaryo02eee", yard_mesaj) Then

                                                    ' ResetSlot is called only on the moved lesson's old
                                                    ' hour; the new lesson's two hours in ve_s_no_s get
                                                    ' no ResetSlot call.
                                                    ResetSlot(i, clq, ogr_drs, "case2_senaryo02fff", True)

                                                    ' The moved lesson is written as a 1 with its own
                                                    ' Steps value; the Locks value at the target hour is
                                                    ' passed as text through CStr.
                                                    AppState(clt, clq, ogr_drs, 1, True, CStr(ScheduleData.Branches(clq).Locks(clt)), "case2_senaryo02ggg", med_ogr_drs)

                                                    ' The new lesson takes i with 2 and True and i + 1
                                                    ' with 2 and False, both with ve_gun, the same
                                                    ' pattern as in the other swap methods.
                                                    AppState(i, ve_s_no_s, ve_ogr_no_s, 2, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i)), "case2_senaryo02hhh", ve_gun)
                                                    AppState(i + 1, ve_s_no_s, ve_ogr_no_s, 2, False, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i + 1)), "case2_senaryo02iii", ve_gun)
                                                    TryPlaceSwappedLesson = True
                                                    Exit Function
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
cık:
        Next

        ' Second pass mirrors the first: CheckTeacherConflict must return False for i + 1 and True
        ' for i, and the same-named teacher's lesson at i + 1 is the one moved.
        For i = 0 To ScheduleData.Week.Count - 2
            yard_mesaj = "Şubenin bu saati uygun değil."
            If IsSlotAvailable(i, i + 1, ve_s_no_s, "case2_senaryo02jjj", ve_ogr_no_s, yard_mesaj) = False Then GoTo cık2s
            yard_mesaj = "Öğretmenin bu saati uygun değil."

            If CheckTeacherConflict(i + 1, i + 1, ve_ogr_no_s, "case2_senaryo02kkk", yard_mesaj) Then GoTo cık2s
            yard_mesaj = "Öğretmenin bu saati uygun değil."
            If CheckTeacherConflict(i, i, ve_ogr_no_s, "case2_senaryo02lll", yard_mesaj) Then

                For clq = 0 To ScheduleData.Plan.BranchCount - 1

                    'şubelere bakıyorum......
                    If ScheduleData.Branches(clq).Marks(i + 1) = True Then
                        If ScheduleData.Branches(clq).Keys(i + 1) = 1 Then

                            If ScheduleData.Branches(clq).Locks(i + 1) = False Then
                                If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(clq).Weights(i + 1)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then

                                    ogr_drs = ScheduleData.Branches(clq).Weights(i + 1)
                                    med_ogr_drs = ScheduleData.Branches(clq).Steps(i + 1)

                                    For clt = 0 To ScheduleData.Week.Count - 1
                                        'baktığım saat değilse....
                                        If clt <> i Then
                                            yard_mesaj = "Şubenin bu saati uygun değil."
                                            If IsSlotAvailable(clt, clt, clq, "case2_senaryo02mmm", ogr_drs, yard_mesaj) Then
                                                yard_mesaj = "Öğretmenin bu saati uygun değil."

                                                If CheckTeacherConflict(clt, clt, ogr_drs, "case2_senaryo02nnn", yard_mesaj) Then

                                                    ' ResetSlot is called on i + 1 in branch clq before
                                                    ' the moved lesson is written at clt.
                                                    ResetSlot(i + 1, clq, ogr_drs, "case2_senaryo02ooo", True)

                                                    'eski yere yerleştir diyorum....
                                                    AppState(clt, clq, ogr_drs, 1, True, CStr(ScheduleData.Branches(clq).Locks(clt)), "case2_senaryo02ppp", med_ogr_drs)

                                                    ' The new lesson is written the same way as in the
                                                    ' first pass, with 2 and True at i and 2 and False
                                                    ' at i + 1.
                                                    AppState(i, ve_s_no_s, ve_ogr_no_s, 2, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i)), "case2_senaryo2rrr", ve_gun)
                                                    AppState(i + 1, ve_s_no_s, ve_ogr_no_s, 2, False, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i + 1)), "case2_senaryo2sss", ve_gun)
                                                    TryPlaceSwappedLesson = True
                                                    Exit Function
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
cık2s:
        Next

    End Function

    ''' <summary>
    ''' Pumps Windows messages with DoEvents until Flag20 is True. This method never sets Flag20 to
    ''' True, so the loop ends only when other code does so while it waits. Any other handler can
    ''' run during the wait, including ones that start placements. LessonLimitExceeded forces a wait even if
    ''' Flag20 was already True. The return value is always 0.
    ''' </summary>
    Public Function WaitForAcknowledge() As Integer
        ' With ShowStepDialogs set, RenderGrid is called before the wait starts.
        If ShowStepDialogs Then ScheduleData.RenderGrid(2, "gdjshdsj")
        If LessonLimitExceeded Then Flag20 = False
        If Flag20 = False Then
            While Flag20 = False
                Application.DoEvents()
                If Flag20 Then
                    Exit While
                End If
                Dim xxxx As Boolean = False
            End While
        End If
    End Function

    ''' <summary>
    ''' Places the new lesson on hours i and i + 1 of branch ve_s_no_s when FindGroupIndex gives
    ''' both hours the same group and both hold single, unlocked lessons. Each of those two lessons
    ''' must then move to a different hour of the same branch. Two orders are tried: first lesson
    ''' chooses its hour first, then the second lesson chooses first. Returns False when no pair
    ''' works.
    ''' </summary>
    Public Function TrySwapAdjacentLessons(ByVal ve_s_no_s As Integer, ByVal ve_ogr_no_s As Integer, ByVal ve_gun As Integer) As Boolean
        TrySwapAdjacentLessons = False
        Dim i As Integer
        Dim clu As Integer
        Dim clv As Integer
        Dim ilk_drs As Integer
        Dim ikinci_drs As Integer
        Dim med_ilk_drs As Integer
        Dim med_ikinci_drs As Integer
        Dim uygun As Boolean
        Dim yard_mesaj As String

        For i = 0 To ScheduleData.Week.Count - 1
            'iki saat aynı blokta ise
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                If ScheduleData.Branches(ve_s_no_s).Keys(i) = 1 Then
                    If ScheduleData.Branches(ve_s_no_s).Locks(i) = False Then
                        If ScheduleData.Branches(ve_s_no_s).Keys(i + 1) = 1 Then
                            If ScheduleData.Branches(ve_s_no_s).Locks(i + 1) = False Then
                                ' Reset for each pair; any one of the three tests below is enough
                                ' to set it, and none of them sets it back to False.
                                uygun = False

                                ' If the lesson at i has the same teacher name, the pair passes
                                ' when the lesson at i + 1 does too, or when the teacher passes
                                ' the check at i + 1 alone.
                                If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(ve_s_no_s).Weights(i)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then
                                    If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(ve_s_no_s).Weights(i + 1)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then
                                        uygun = True
                                    Else
                                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                                        If CheckTeacherConflict(i + 1, i + 1, ve_ogr_no_s, "case2_senaryo3_dfg", yard_mesaj) Then uygun = True
                                    End If
                                End If

                                ' The same test with i and i + 1 swapped, so a same-named lesson
                                ' at i + 1 needs only i checked.
                                If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(ve_s_no_s).Weights(i + 1)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then
                                    If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(ve_s_no_s).Weights(i)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ve_ogr_no_s).Hours).Subject Then
                                        uygun = True
                                    Else
                                        yard_mesaj = "Öğretmenin bu saati uygun değil."
                                        If CheckTeacherConflict(i, i, ve_ogr_no_s, "case2_senaryo3_dfsdsdsg", yard_mesaj) Then uygun = True
                                    End If
                                End If

                                yard_mesaj = "Öğretmenin bu saati uygun değil."
                                ' This check for both hours runs whatever the tests above gave, so
                                ' a pair with neither lesson belonging to the teacher can still
                                ' pass.
                                If CheckTeacherConflict(i, i + 1, ve_ogr_no_s, "case2_senaryo3_dfg", yard_mesaj) Then uygun = True

                                If uygun Then
                                    ' The two displaced lessons and their Steps values, kept so
                                    ' AppState can write them at their new hours.
                                    ilk_drs = ScheduleData.Branches(ve_s_no_s).Weights(i)
                                    ikinci_drs = ScheduleData.Branches(ve_s_no_s).Weights(i + 1)
                                    med_ilk_drs = ScheduleData.Branches(ve_s_no_s).Steps(i)
                                    med_ikinci_drs = ScheduleData.Branches(ve_s_no_s).Steps(i + 1)

                                    'iki dersi ayrı ayrı başka saatlere taşı
                                    For clu = 0 To ScheduleData.Week.Count - 1
                                        yard_mesaj = "Şubenin bu saati uygun değil."
                                        If IsSlotAvailable(clu, clu, ve_s_no_s, "case2_senaryo3_aaa", ilk_drs, yard_mesaj) Then
                                            yard_mesaj = "Öğretmenin bu saati uygun değil."
                                            If CheckTeacherConflict(clu, clu, ilk_drs, "case2_senaryo3_bbb", yard_mesaj) Then
                                                For clv = 0 To ScheduleData.Week.Count - 1
                                                    If clv <> clu Then
                                                        yard_mesaj = "Şubenin bu saati uygun değil."
                                                        If IsSlotAvailable(clv, clv, ve_s_no_s, "case2_senaryo3_ccc", ikinci_drs, yard_mesaj) Then
                                                            yard_mesaj = "Öğretmenin bu saati uygun değil."
                                                            If CheckTeacherConflict(clv, clv, ikinci_drs, "case2_senaryo3_ddd", yard_mesaj) Then
                                                                ' ResetSlot is called on the two old hours, with
                                                                ' False for i and True for i + 1. Then the new
                                                                ' lesson takes i and i + 1 as a 2, and the two moved
                                                                ' lessons take clu and clv as a 1 with their own
                                                                ' Steps values.
                                                                ResetSlot(i, ve_s_no_s, ilk_drs, "case2_senaryo3_eee", False)
                                                                ResetSlot(i + 1, ve_s_no_s, ikinci_drs, "case2_senaryo3_fff", True)
                                                                AppState(i, ve_s_no_s, ve_ogr_no_s, 2, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i)), "case2_senaryo3_ggg", ve_gun)
                                                                AppState(i + 1, ve_s_no_s, ve_ogr_no_s, 2, False, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i + 1)), "case2_senaryo3_hhh", ve_gun)
                                                                AppState(clu, ve_s_no_s, ilk_drs, 1, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(clu)), "case2_senaryo3_hhh", med_ilk_drs)
                                                                AppState(clv, ve_s_no_s, ikinci_drs, 1, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(clv)), "case2_senaryo3_iii", med_ikinci_drs)
                                                                TrySwapAdjacentLessons = True
                                                                Exit Function
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Next

                                    ' Second order: the second lesson takes hour clu first, then
                                    ' the first lesson any other hour clv.
                                    For clu = 0 To ScheduleData.Week.Count - 1
                                        yard_mesaj = "Şubenin bu saati uygun değil."
                                        If IsSlotAvailable(clu, clu, ve_s_no_s, "case2_senaryo3_jjj", ikinci_drs, yard_mesaj) Then
                                            yard_mesaj = "Öğretmenin bu saati uygun değil."
                                            If CheckTeacherConflict(clu, clu, ikinci_drs, "case2_senaryo3_kkk", yard_mesaj) Then
                                                For clv = 0 To ScheduleData.Week.Count - 1
                                                    If clv <> clu Then
                                                        yard_mesaj = "Şubenin bu saati uygun değil."
                                                        If IsSlotAvailable(clv, clv, ve_s_no_s, "case2_senaryo3_lll", ilk_drs, yard_mesaj) Then
                                                            yard_mesaj = "Öğretmenin bu saati uygun değil."
                                                            If CheckTeacherConflict(clv, clv, ilk_drs, "case2_senaryo3_mmm", yard_mesaj) Then
                                                                ' Same writes as in the first order, with the hours
                                                                ' chosen the other way round.
                                                                ResetSlot(i, ve_s_no_s, ilk_drs, "case2_senaryo3_nnn", False)
                                                                ResetSlot(i + 1, ve_s_no_s, ikinci_drs, "case2_senaryo3_ooo", True)
                                                                AppState(i, ve_s_no_s, ve_ogr_no_s, 2, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i)), "case2_senaryo3_ööö", ve_gun)
                                                                AppState(i + 1, ve_s_no_s, ve_ogr_no_s, 2, False, CStr(ScheduleData.Branches(ve_s_no_s).Locks(i + 1)), "case2_senaryo3_ppp", ve_gun)
                                                                AppState(clu, ve_s_no_s, ikinci_drs, 1, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(clu)), "case2_senaryo3_rrr", med_ikinci_drs)
                                                                AppState(clv, ve_s_no_s, ilk_drs, 1, True, CStr(ScheduleData.Branches(ve_s_no_s).Locks(clv)), "case2_senaryo3_sss", med_ilk_drs)
                                                                TrySwapAdjacentLessons = True
                                                                Exit Function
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
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Counts, per teacher, the day flags equal to 2 for every assignment the teacher holds and
    ''' every branch whose Hides entry is True for it. Returns False with a message as soon as one
    ''' count goes over the limit for the school type, and True otherwise, including when there are
    ''' no teachers.
    ''' </summary>
    Public Function ValidateDoubleLessons() As Boolean
        Dim ogr_hckr_sy As Integer
        Dim hocanın_ikili_ders_varmı As Integer
        Dim clr As Integer
        Dim cls As Integer
        Dim ilk_Sub_nuk As Integer
        Dim gun_no As Integer
        Dim ders_No As Integer
        Dim een As String
        Dim mtn1 As String

        ' Starts True; only the over-limit path sets it to False.
        ValidateDoubleLessons = True

        ' All three school types allow 25. Any other Footnote leaves the limit at 0, so one
        ' double block is then enough to fail.
        Select Case ScheduleData.Plan.Footnote
            Case "İlkokul"
                ogr_hckr_sy = 25
            Case "Ortaokul"
                ogr_hckr_sy = 25
            Case "Lise"
                ogr_hckr_sy = 25
        End Select
        'öğretmenleri dersleri
        For clr = 0 To ScheduleData.Plan.TeacherCount - 1
            ' The count is per teacher but sums over all that teacher's assignments and branches.
            hocanın_ikili_ders_varmı = 0
            een = ScheduleData.Teachers(clr).Subject
            For cls = 0 To ScheduleData.Plan.AssignmentCount - 1
                mtn1 = ScheduleData.Assignments(cls).Room

                ' An assignment belongs to the teacher when its Hours value equals the teacher's
                ' Index field; the loop counter clr is not compared directly.
                If ScheduleData.Assignments(cls).Hours = ScheduleData.Teachers(clr).Index Then
                    'subeleri dersleri....
                    ders_No = ScheduleData.Assignments(cls).Row

                    For ilk_Sub_nuk = 0 To ScheduleData.Plan.BranchCount - 1
                        If ScheduleData.Assignments(cls).Hides(ilk_Sub_nuk) Then
                            ' Grade - Version turns the grade into a zero-based index. For
                            ' example, grade 11 with Version 9 reads index 2. Classes whose
                            ' grade has no hours in this group add nothing.
                            If ScheduleData.Courses(ders_No).Starts(ScheduleData.Branches(ilk_Sub_nuk).Kind - ScheduleData.Plan.Version) > 0 Then
                                ' Ten day flags are read for the class's grade, and each flag
                                ' equal to 2 adds one. Example: two assignments, each in three
                                ' branches with two flags of 2, give 12 and pass; a count reaching
                                ' 26 fails, since the test is greater than 25.
                                For gun_no = 0 To 9
                                    If ScheduleData.Courses(ders_No).Days(ScheduleData.Branches(ilk_Sub_nuk).Kind - ScheduleData.Plan.Version).Flags(gun_no) = 2 Then

                                        hocanın_ikili_ders_varmı = hocanın_ikili_ders_varmı + 1
                                        ' The first teacher over the limit shows the message and
                                        ' ends the check, so later teachers are not counted.
                                        If hocanın_ikili_ders_varmı > ogr_hckr_sy Then MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(cls).Hours).Subject + "'a verilen derslerin ikili ders öbeklerinde fazlalık var.Bu da ders dağıtımını imkansız yapar.") : ValidateDoubleLessons = False : Exit Function
                                    End If
                                Next
                            End If

                        End If
                    Next

                End If
            Next
        Next

    End Function

End Class
