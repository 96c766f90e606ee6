' Frees two adjacent periods in a Branches entry so that lesson ders can be written there as a
' two-period block, by moving lessons with load 1 and no lock out of the way, and also checks the
' whole grid for teachers booked twice. The rearranging functions scan period pairs i and i + 1
' that FindGroupIndex puts in one group. They test the entry with IsSlotAvailable and the teacher
' with CheckTeacherConflict, and they write only in their innermost branch: ResetSlot empties the
' vacated slots, then AppState places moved lessons in mode 1 and ders in mode 2 across both
' periods. PlaceReplacementLesson hands its evicted lesson to TryPlaceLesson through
' PendingBranchIndex, Counter12 and _pendingMode.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two mirror passes over the week: first with the blocker at i and the open slot at i +
    ''' 1, then with the blocker at i + 1 and the open slot at i. The blocker is moved to another
    ''' period j where both its slot in sube and its teacher pass, and ders is then written over i
    ''' and i + 1. Returns True on the first complete move. Returns False if neither pass finds one,
    ''' and in that case ResetSlot and AppState are never called.
    ''' </summary>
    Public Function TryRelocateConflictingLesson(ByVal sube As Integer, ByVal ders As Integer, ByVal ogrtm_dersyeri As Integer) As Boolean
        TryRelocateConflictingLesson = False
        Dim varmi As Boolean
        Dim kayitno_okul As Integer
        Dim i As Integer
        Dim j As Integer
        Dim sube_dersyeri As Integer
        For i = 0 To ScheduleData.Week.Count - 1
            varmi = False
            ' Only pairs whose two periods share a FindGroupIndex value are tried, so the
            ' two-period block never spans two groups.
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                ' The period that ders still needs must be open in sube; period i is occupied and
                ' is vacated below.
                If IsSlotAvailable(i + 1, i + 1, sube, "case2_senaryo4_aaa", ders, "Şubenin bu saati uygun değil.") = True Then
                    ' Only a blocker with Keys value 1 and no lock is moved; any other load, or a
                    ' lock, leaves this pair untried.
                    If ScheduleData.Branches(sube).Keys(i) = 1 Then
                        If ScheduleData.Branches(sube).Locks(i) = False Then
                            ' kayitno_okul is the lesson index held in the blocking slot and
                            ' sube_dersyeri its Steps value; AppState writes the lesson at j with
                            ' that same Steps value.
                            kayitno_okul = ScheduleData.Branches(sube).Weights(i)
                            sube_dersyeri = ScheduleData.Branches(sube).Steps(i)

                            ' A matching bransno means the blocker belongs to the same Teachers
                            ' entry as ders, so only i+1 is checked for the teacher. Otherwise
                            ' both i and i+1 must pass.
                            If ScheduleData.Assignments(kayitno_okul).Hours = ScheduleData.Assignments(ders).Hours Then
                                ' With the same Teachers entry, period i does not need a teacher
                                ' check, because the blocker occupying the teacher there is the
                                ' lesson being moved away.
                                If CheckTeacherConflict(i + 1, i + 1, ders, "case2_senaryo4_ccc", "Öğretmenin bu saati uygun değil.") Then
                                    varmi = True
                                End If
                            Else
                                If CheckTeacherConflict(i, i + 1, ders, "case2_senaryo4_ddd", "Öğretmenin bu saati uygun değil.") Then
                                    varmi = True
                                End If
                            End If
                            ' varmi is reset at the top of each i, so only the checks for the
                            ' current pair can start the search for j.
                            If varmi = True Then
                                ' j = i + 1 is skipped because ders takes that period. Example:
                                ' with i = 3, slot 4 open for ders, lesson 17 at period 3 and
                                ' period 0 passing both tests for lesson 17, lesson 17 moves to 0
                                ' and ders fills 3 and 4.
                                For j = 0 To ScheduleData.Week.Count - 1
                                    If j <> i + 1 Then
                                        ' The blocker's new period must pass the section check in
                                        ' the same entry sube, and then the teacher check for the
                                        ' blocker's own teacher.
                                        If IsSlotAvailable(j, j, sube, "case2_senaryo4_eee", kayitno_okul, "Şubenin bu saati uygun değil.") Then
                                            If CheckTeacherConflict(j, j, kayitno_okul, "case2_senaryo4_fff", "Öğretmenin bu saati uygun değil.") Then
                                                'Bu okulda öğretmenin o günkü dersini kaldırıyoruz
                                                ResetSlot(i, sube, kayitno_okul, "case2_senaryo4_ggg", True)
                                                ' ResetSlot has already cleared period i. The
                                                ' blocker is now written at j in mode 1, taking the
                                                ' lock flag currently stored at j and its original
                                                ' Steps value.
                                                AppState(j, sube, kayitno_okul, 1, True, ScheduleData.Branches(sube).Locks(j), "case2_senaryo4_hhh", sube_dersyeri)
                                                ' ders is written in mode 2 at both periods, with
                                                ' the fifth argument True only for the first period
                                                ' of the pair.
                                                AppState(i, sube, ders, 2, True, ScheduleData.Branches(sube).Locks(i), "case2_senaryo4_ııı", ogrtm_dersyeri)
                                                'bundan sonra ogretmen pasife gecmesi gerektiği için  0 ladık.  Ders birlestirilince aktifliklerde kayıtlı olan dersin diger grup ders zamanı gelince aktifleşmemesi için 0 yapıyoruz.
                                                AppState(i + 1, sube, ders, 2, False, ScheduleData.Branches(sube).Locks(i + 1), "case2_senaryo4_iii", ogrtm_dersyeri)
                                                ' The first workable j ends the function, so later
                                                ' periods and later pairs are not tried.
                                                TryRelocateConflictingLesson = True : Exit Function
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Mirror pass, reached only when the first pass finds nothing: ders needs period i open
        ' and the blocker sits at i + 1.
        For i = 0 To ScheduleData.Week.Count - 1
            varmi = False
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                ' Here period i must be open for ders in sube, and the slot at i + 1 must hold a
                ' lesson with load 1 and no lock.
                If IsSlotAvailable(i, i, sube, "case2_senaryo4_jjj", ders, "Şubenin bu saati uygun değil.") Then
                    If ScheduleData.Branches(sube).Keys(i + 1) = 1 Then
                        'sube asagida ders varmı ve dushmu diye bakıcaz
                        If ScheduleData.Branches(sube).Locks(i + 1) = False Then
                            ' The blocker's lesson index and Steps value are read from i + 1 this
                            ' time, so the rewrite at j keeps its Steps value.
                            kayitno_okul = ScheduleData.Branches(sube).Weights(i + 1)
                            sube_dersyeri = ScheduleData.Branches(sube).Steps(i + 1)
                            ' Here the teachers are compared by the Teachers name, not by bransno
                            ' number, so two entries with the same name also count as a match.
                            If ScheduleData.Teachers(ScheduleData.Assignments(kayitno_okul).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ders).Hours).Subject Then
                                ' With a matching teacher name, only period i is checked, since i
                                ' + 1 is released by the blocker's move.
                                If CheckTeacherConflict(i, i, ders, "case2_senaryo4_lll", "Öğretmenin bu saati uygun değil.") Then
                                    varmi = True
                                End If
                            Else
                                ' With different teachers, ders must pass at both periods of the
                                ' pair.
                                If CheckTeacherConflict(i, i + 1, ders, "case2_senaryo4_mmm", "Öğretmenin bu saati uygun değil.") Then
                                    varmi = True
                                End If
                            End If

                            If varmi = True Then
                                For j = 0 To ScheduleData.Week.Count - 1
                                    ' j = i is skipped because ders takes period i in this pass.
                                    If j <> i Then
                                        If IsSlotAvailable(j, j, sube, "case2_senaryo4_nnn", kayitno_okul, "Şubenin bu saati uygun değil.") Then
                                            If CheckTeacherConflict(j, j, kayitno_okul, "case2_senaryo4_ooo", "Öğretmenin bu saati uygun değil.") Then
                                                'Bu okulda öğretmenin o günkü dersini kaldırıyoruz
                                                ResetSlot(i + 1, sube, kayitno_okul, "case2_senaryo4_ööö", True)
                                                ' ResetSlot has cleared i + 1. The blocker is
                                                ' rewritten at j, and ders then fills i and i + 1
                                                ' exactly as in the first pass.
                                                AppState(j, sube, kayitno_okul, 1, True, ScheduleData.Branches(sube).Locks(j), "case2_senaryo4_ppp", sube_dersyeri)
                                                AppState(i, sube, ders, 2, True, ScheduleData.Branches(sube).Locks(i), "case2_senaryo4_rrr", ogrtm_dersyeri)
                                                'bundan sonra ogretmen pasife gecmesi gerektiği için  0 ladık.  Ders birlestirilince aktifliklerde kayıtlı olan dersin diger grup ders zamanı gelince aktifleşmemesi için 0 yapıyoruz.
                                                AppState(i + 1, sube, ders, 2, False, ScheduleData.Branches(sube).Locks(i + 1), "case2_senaryo4_sss", ogrtm_dersyeri)
                                                ' Success ends the function; if no pair works in
                                                ' either pass, the initial False is returned.
                                                TryRelocateConflictingLesson = True : Exit Function
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns True after reporting the first clash it finds, and False when there is none.
    ''' altprogram, ogretmen and ders are used only in the message text. The first pass compares
    ''' lessons by teacher name across Branches entries; the second compares Teachers entries by the
    ''' Branches entry index they hold per period.
    ''' </summary>
    Public Function DetectAndReportConflicts(ByVal altprogram As String, ByVal ogretmen As String, ByVal ders As String) As Boolean
        DetectAndReportConflicts = False
        Dim saat As Integer
        Dim kayit1 As Integer
        Dim kayit2 As Integer
        ' Every ordered pair kayit1, kayit2 is visited, so a clashing pair can match in both
        ' orders, but the first match ends the function.
        For kayit1 = 0 To ScheduleData.Plan.BranchCount - 1
            For saat = 0 To ScheduleData.Week.Count - 1
                For kayit2 = 0 To ScheduleData.Plan.BranchCount - 1
                    ' A Weights value of 0 or less counts as an empty slot, so such slots are
                    ' never compared.
                    If ScheduleData.Branches(kayit1).Weights(saat) > 0 Then
                        If ScheduleData.Branches(kayit2).Weights(saat) > 0 Then
                            If kayit2 <> kayit1 Then
                                ' Two sections clash when, in the same period, their lessons
                                ' resolve to the same Teachers name, which means one teacher is
                                ' booked in two places.
                                If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(kayit1).Weights(saat)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(kayit2).Weights(saat)).Hours).Subject Then
                                    ' The grid is redrawn before the message box opens, so the
                                    ' clash is on screen while the modal box waits for OK.
                                    ScheduleData.RenderGrid(2, "jhgdhfcvh")
                                    ' The period is shown 1-based as saat + 1; for saat = 0 the
                                    ' message reads 1.
                                    MsgBox(ScheduleData.Branches(kayit1).Title & "  Bir çakışma tespit edildi!  " & CStr(saat + 1) & " saatinde " & ScheduleData.Branches(kayit1).Title & ". çakışma, " & altprogram & " altprogramı tafarından, " & ogretmen & " öğretmennini " & ders & " dersini eklerken oluştu. Uygulamayı kapatıp, sıfırlama işlemi yaptıktan sonra dağıtımı baştan yapmanız önerilir.", MsgBoxStyle.OkOnly)
                                    DetectAndReportConflicts = True : Exit Function
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        Next
        ' The second pass works the other way round: two different Teachers entries that point at
        ' the same section in the same period.
        For kayit1 = 0 To ScheduleData.Plan.TeacherCount - 1
            For saat = 0 To ScheduleData.Week.Count - 1
                For kayit2 = 0 To ScheduleData.Plan.TeacherCount - 1
                    ' Counts values below 0 are skipped, so a Branches entry index of 0 still
                    ' takes part here, unlike the Weights test in the first pass.
                    If ScheduleData.Teachers(kayit2).Counts(saat) > -1 Then
                        If ScheduleData.Teachers(kayit1).Counts(saat) > -1 Then
                            If kayit2 <> kayit1 Then
                                ' Equal Counts values mean two different Teachers entries point at
                                ' the same Branches entry in the same period.
                                If ScheduleData.Teachers(kayit1).Counts(saat) = ScheduleData.Teachers(kayit2).Counts(saat) Then
                                    ' Only this pass calls ApplyAssignments before redrawing the
                                    ' grid.
                                    ApplyAssignments()
                                    ScheduleData.RenderGrid(2, "nbcvcbnjk")
                                    ' The period is printed here as saat, without the + 1 shift.
                                    ' Both Keys values are read from the same Branches entry,
                                    ' because the two Counts values are equal.
                                    MsgBox(ScheduleData.Branches(ScheduleData.Teachers(kayit1).Counts(saat)).Title & "  Üzgünüm çakışma var!" & CStr(saat) & " de " & ScheduleData.Teachers(kayit2).Subject & "   ---" & CStr(CInt(ScheduleData.Branches(ScheduleData.Teachers(kayit2).Counts(saat)).Keys(saat))) & "  " & ScheduleData.Teachers(kayit1).Subject & "  ---" & CStr(CInt(ScheduleData.Branches(ScheduleData.Teachers(kayit1).Counts(saat)).Keys(saat))) & "  " & altprogram & "  " & ogretmen & " öğretmennini eklerken", MsgBoxStyle.OkOnly)
                                    DetectAndReportConflicts = True : Exit Function
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        Next
    End Function

    ''' <summary>
    ''' Instead of moving a lesson out of sube, this frees the teacher of ders at i and i + 1.
    ''' Lessons with the same teacher name at those periods, in any entries ı and ı2, are moved to
    ''' other periods j and j2, and ders then fills i and i + 1 in sube. Example: lesson 30 in entry
    ''' 2 at period 8 and lesson 31 in entry 5 at period 9 move to 1 and 4, and ders takes 8 and 9.
    ''' Returns False without calling ResetSlot or AppState when no such move exists.
    ''' </summary>
    Public Function TryShiftLessonPair(ByVal sube As Integer, ByVal ders As Integer, ByVal ogrtm_dersyeri As Integer) As Boolean
        TryShiftLessonPair = False
        Dim varmi As Boolean
        Dim aktif_as As Integer
        Dim kayitno_okul1 As Integer
        Dim kayitno_okul2 As Integer
        Dim asdersyeri As Integer
        Dim brans_isim As String
        ' ı and ı2 are separate variables from i. ı and ı2 index sections (up to BranchCount), while
        ' i, j and j2 index periods, so they must not be merged.
        Dim i, ı, j, ı2, j2 As Integer
        For i = 0 To ScheduleData.Week.Count - 1
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                ' varmi is cleared for every qualifying pair and is set by any of the three layout
                ' tests below.
                varmi = False

                ' Layout one: i + 1 is open in sube and i holds a marked lesson with the same
                ' teacher name as ders, a lesson that the ı search below can choose to move.
                If IsSlotAvailable(i + 1, i + 1, sube, "case2_senaryo5_aaa", ders, "Şubenin bu saati uygun değil.") = True Then
                    If ScheduleData.Branches(sube).Marks(i) Then
                        If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(i)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ders).Hours).Subject Then varmi = True
                    End If
                End If
                ' Layout two mirrors layout one: i is open and i + 1 holds a marked lesson with
                ' the same teacher name.
                If IsSlotAvailable(i, i, sube, "case2_senaryo5_bbb", ders, "Şubenin bu saati uygun değil.") = True Then
                    If ScheduleData.Branches(sube).Marks(i + 1) Then
                        If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(i + 1)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ders).Hours).Subject Then varmi = True
                    End If
                End If
                ' Layout three: both periods are already open in sube.
                If IsSlotAvailable(i, i + 1, sube, "case2_senaryo5_ccc", ders, "Şubenin bu saati uygun değil.") = True Then varmi = True

                If varmi = True Then
                    ' Both teacher checks at i and at i + 1 must return False here, the opposite
                    ' of the True results required at j and j2 below.
                    If CheckTeacherConflict(i, i, ders, "case2_senaryo5_ddd", "Öğretmenin bu saati uygun değil.") = False Then
                        If CheckTeacherConflict(i + 1, i + 1, ders, "case2_senaryo5_eee", "Öğretmenin bu saati uygun değil.") = False Then
                            ' ı scans every entry for the lesson at period i that has Marks set,
                            ' load 1, no lock and the teacher name of ders; the first one with a
                            ' complete move found for it is used.
                            For ı = 0 To ScheduleData.Plan.BranchCount - 1
                                If ScheduleData.Branches(ı).Marks(i) Then
                                    If ScheduleData.Branches(ı).Keys(i) = 1 Then
                                        If ScheduleData.Branches(ı).Locks(i) = False Then
                                            If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(ı).Weights(i)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ders).Hours).Subject Then
                                                kayitno_okul1 = ScheduleData.Branches(ı).Weights(i)
                                                aktif_as = ScheduleData.Branches(ı).Steps(i)

                                                ' j is any period where that lesson fits in entry ı.
                                                ' The teacher check at j is made for ders, whose
                                                ' teacher name that lesson shares.
                                                For j = 0 To ScheduleData.Week.Count - 1
                                                    If IsSlotAvailable(j, j, ı, "case2_senaryo5_fff", kayitno_okul1, "Şubenin bu saati uygun değil.") Then
                                                        If CheckTeacherConflict(j, j, ders, "case2_senaryo5_ggg", "Öğretmenin bu saati uygun değil.") Then
                                                            ' ı2 repeats the same search at period i + 1; it may
                                                            ' be the same entry as ı.
                                                            For ı2 = 0 To ScheduleData.Plan.BranchCount - 1
                                                                If ScheduleData.Branches(ı2).Marks(i + 1) Then
                                                                    If ScheduleData.Branches(ı2).Keys(i + 1) = 1 Then
                                                                        If ScheduleData.Branches(ı2).Locks(i + 1) = False Then
                                                                            If ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(ı2).Weights(i + 1)).Hours).Subject = ScheduleData.Teachers(ScheduleData.Assignments(ders).Hours).Subject Then
                                                                                kayitno_okul2 = ScheduleData.Branches(ı2).Weights(i + 1) : asdersyeri = ScheduleData.Branches(ı2).Steps(i + 1)
                                                                                For j2 = 0 To ScheduleData.Week.Count - 1
                                                                                    ' j2 must differ from j: both moved lessons carry
                                                                                    ' one teacher name, so the same period would book
                                                                                    ' that name twice.
                                                                                    If j <> j2 Then
                                                                                        If IsSlotAvailable(j2, j2, ı2, "case2_senaryo5_hhh", kayitno_okul2, "Şubenin bu saati uygun değil.") Then
                                                                                            If CheckTeacherConflict(j2, j2, ders, "case2_senaryo5_iii", "Öğretmenin bu saati uygun değil.") Then
                                                                                                brans_isim = ScheduleData.Teachers(ScheduleData.Assignments(ders).Hours).Subject
                                                                                                ' ResetSlot gets ders as its lesson argument for
                                                                                                ' both vacated slots, with False for period i and
                                                                                                ' True for i + 1.
                                                                                                ResetSlot(i, ı, ders, "case2_senaryo5_jjj", False)
                                                                                                ResetSlot(i + 1, ı2, ders, "case2_senaryo5_kkk", True)
                                                                                                ' The two moved lessons are rewritten in mode 1 at j
                                                                                                ' and j2 with their original Steps values and the
                                                                                                ' lock flags already stored there.
                                                                                                AppState(j, ı, kayitno_okul1, 1, True, ScheduleData.Branches(ı).Locks(j), "case2_senaryo5_lll", aktif_as)
                                                                                                AppState(j2, ı2, kayitno_okul2, 1, True, ScheduleData.Branches(ı2).Locks(j2), "case2_senaryo5_mmm", asdersyeri)
                                                                                                ' ders is written over the freed pair in sube, with
                                                                                                ' the fifth argument True at i and False at i + 1,
                                                                                                ' as in the other functions.
                                                                                                AppState(i, sube, ders, 2, True, ScheduleData.Branches(sube).Locks(i), "case2_senaryo5_nnn", ogrtm_dersyeri)
                                                                                                'bundan sonra ogretmen pasife gecmesi gerektiği için  0 ladık.  Ders birlestirilince aktifliklerde kayıtlı olan dersin diger grup ders zamanı gelince aktifleşmemesi için 0 yapıyoruz.
                                                                                                AppState(i + 1, sube, ders, 2, False, ScheduleData.Branches(sube).Locks(i + 1), "case2_senaryo5_ooo", ogrtm_dersyeri)
                                                                                                TryShiftLessonPair = True : Exit Function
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
                                                Next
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
    End Function

    ''' <summary>
    ''' Returns True as soon as any section has load 2 together with BlockStarts set at one of the period
    ''' indices 6, 13, 20 or 27. These indices are seven apart, and no other period is examined.
    ''' With no sections, the result is False.
    ''' </summary>
    Public Function HasPendingRestrictions(ByVal kaynak As String) As Boolean
        HasPendingRestrictions = False
        Dim i As Integer
        ' Index 27 is read directly, so every Branches entry must hold at least 28 periods in Keys
        ' and BlockStarts.
        For i = 0 To ScheduleData.Plan.BranchCount - 1
            ' Keys must equal 2 before BlockStarts is read; either one alone does not count.
            If ScheduleData.Branches(i).Keys(6) = 2 Then
                If ScheduleData.Branches(i).BlockStarts(6) Then
                    HasPendingRestrictions = True
                    ' Exit For ends the scan of entries, so the remaining checks for this entry
                    ' and any later entries are skipped.
                    Exit For
                End If
            End If
            If ScheduleData.Branches(i).Keys(13) = 2 Then
                If ScheduleData.Branches(i).BlockStarts(13) Then
                    HasPendingRestrictions = True
                    Exit For
                End If
            End If
            If ScheduleData.Branches(i).Keys(20) = 2 Then
                If ScheduleData.Branches(i).BlockStarts(20) Then
                    HasPendingRestrictions = True
                    Exit For
                End If
            End If
            If ScheduleData.Branches(i).Keys(27) = 2 Then
                If ScheduleData.Branches(i).BlockStarts(27) Then
                    HasPendingRestrictions = True
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Result codes: 0 when no pair is found and ResetSlot and AppState are not called; 1 when ders
    ''' has been written but the evicted lesson was not placed again; 2 when one of the two
    ''' TryPlaceLesson attempts places it. No destination is searched first: the lesson is evicted,
    ''' ders is written, and only then is the evicted lesson retried.
    ''' </summary>
    Public Function PlaceReplacementLesson(ByVal sube As Integer, ByVal ders As Integer, ByVal ogrtm_dersyeri As Integer) As Byte
        Dim hangisi As String
        Dim kayitno As Integer
        PlaceReplacementLesson = 0
        Dim bulundu As Boolean = False
        Dim ogretmen_ad As String
        Dim sube_ad As String = ScheduleData.Branches(sube).Title
        ogretmen_ad = ScheduleData.Teachers(ScheduleData.Assignments(ders).Hours).Subject
        Dim grupno As Integer
        Dim i As Integer
        Dim secilen As Integer
        Dim sonraki As Short
        ' Example: with periods 10 and 11 in one group, lesson 42 at period 10 with load 1, and
        ' period 11 open for ders, hangisi becomes 1, lesson 42 is cleared, ders fills 10 and 11,
        ' and lesson 42 is passed on to TryPlaceLesson.
        For i = 0 To ScheduleData.Week.Count - 1
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                ' The teacher must pass across both periods before either layout is tried. For
                ' each pair, layout 1 (evict at i) is tested before layout 2 (evict at i + 1).
                If CheckTeacherConflict(i, i + 1, ders, "yerini_al2_case2", "Öğretmenin bu saati uygun değil.") Then
                    ' Locks is not tested here, so a locked lesson with Marks set and load 1 can
                    ' be the one evicted.
                    If ScheduleData.Branches(sube).Marks(i) Then
                        If ScheduleData.Branches(sube).Keys(i) = 1 Then
                            If IsSlotAvailable(i + 1, i + 1, sube, "yerini_al2_case2", ders, "Şubenin bu saati uygun değil.") Then
                                ' hangisi records the layout: 1 evicts the lesson at i, and 2
                                ' evicts the lesson at i + 1.
                                hangisi = 1
                                kayitno = ScheduleData.Branches(sube).Weights(i)
                                grupno = ScheduleData.Branches(sube).Offsets(i)
                                bulundu = True
                                ' Exit For leaves i on the chosen period, and the code after the
                                ' loop relies on this. When nothing is found, i ends at Count,
                                ' but bulundu stays False, so that value is never used.
                                Exit For
                            End If
                        End If
                    End If
                    ' Layout 2: the lesson at i + 1 is evicted and ders needs period i open.
                    If ScheduleData.Branches(sube).Marks(i + 1) Then
                        If ScheduleData.Branches(sube).Keys(i + 1) = 1 Then
                            If IsSlotAvailable(i, i, sube, "yerini_al2_case2", ders, "Şubenin bu saati uygun değil.") Then
                                hangisi = 2
                                kayitno = ScheduleData.Branches(sube).Weights(i + 1)
                                grupno = ScheduleData.Branches(sube).Offsets(i + 1)
                                bulundu = True
                                Exit For
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' bulundu is set only together with hangisi and kayitno, so those two are read only after
        ' a pair has been found.
        If bulundu = False Then
            PlaceReplacementLesson = 0
        Else
            If hangisi = 1 Then secilen = i
            If hangisi = 2 Then secilen = i + 1
            sonraki = CShort(i + 1)
            ' Only the evicted lesson's period is reset; IsSlotAvailable has already accepted the
            ' other period of the pair.
            If hangisi = 1 Then ResetSlot(i, sube, kayitno, "yerini_al2_case2", True)
            If hangisi = 2 Then ResetSlot(i + 1, sube, kayitno, "yerini_al2_case2", True)
            ' The lock-flag argument comes from Aliases here, not from Locks as in the other
            ' functions.
            AppState(i, sube, ders, 2, True, ScheduleData.Branches(sube).Aliases(i), "yerini_al2_case2_a", ogrtm_dersyeri)
            AppState(i + 1, sube, ders, 2, False, ScheduleData.Branches(sube).Aliases(i + 1), "yerini_al2_case2_b", ogrtm_dersyeri)
            ' The grid is redrawn after ders is written and before the evicted lesson is retried.
            ScheduleData.RenderGrid(2, "hjhjhjasashj")
            ' PendingBranchIndex receives the section and Counter12 the displaced lesson. Together with
            ' _pendingMode they are set before the TryPlaceLesson calls, so they already hold
            ' these values while those calls run.
            PendingBranchIndex = sube
            Counter12 = kayitno
            _pendingMode = 1
            ' The result is set to 1 before the TryPlaceLesson attempts, so if both attempts fail,
            ' the function returns 1.
            PlaceReplacementLesson = 1
            ' The first attempt uses the five-argument TryPlaceLesson with zeros in the middle. If
            ' it fails, the four-argument form is tried with kayitno first and sube second.
            If TryPlaceLesson(sube, kayitno, 0, 0, ogrtm_dersyeri) Then
                PlaceReplacementLesson = 2
            Else
                If TryPlaceLesson(kayitno, sube, ogrtm_dersyeri, "yerini_al2_case2") Then
                    PlaceReplacementLesson = 2
                Else
                    ' ReplaceAttemptCount is reset only when both placement attempts fail.
                    ReplaceAttemptCount = 0
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' A deeper form of TryRelocateConflictingLesson. The blocker may go to period j only if a
    ''' lesson with the same Teachers entry at j, in any entry k, can trade places with another
    ''' lesson of entry k at period m. Example: ders needs 5 and 6; lesson 40 blocks 5; lesson 55 of
    ''' the same teacher sits at 2 in entry k. Lesson 55 swaps with lesson 60 at 9, lesson 40 moves
    ''' to 2, and ders fills 5 and 6. Returns True on the first complete chain.
    ''' </summary>
    Public Function TryRearrangeSameTeacherLessons(ByVal sube As Integer, ByVal ders As Integer, ByVal ogrtm_dersyeri As Integer) As Boolean
        TryRearrangeSameTeacherLessons = False
        Dim varmi_sube, sube_aktifas As Integer
        Dim degis_ders, degis_aktifas, diger_ders, diger_aktifas As Integer
        Dim i, j, k, m As Integer
        Dim varmi As Boolean
        For i = 0 To ScheduleData.Week.Count - 1
            ' varmi is cleared for every i, so a pair whose tests fail cannot inherit success from
            ' an earlier pair.
            varmi = False
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                If ScheduleData.Branches(sube).Marks(i) Then
                    If ScheduleData.Branches(sube).Keys(i) = 1 Then
                        If ScheduleData.Branches(sube).Locks(i) = False Then
                            If IsSlotAvailable(i + 1, i + 1, sube, "case2_senaryo6", ders, "Şubenin bu saati uygun değil.") = True Then
                                varmi_sube = ScheduleData.Branches(sube).Weights(i)
                                sube_aktifas = ScheduleData.Branches(sube).Steps(i)
                                ' A blocker with the same Teachers entry as ders allows the
                                ' narrower teacher check at i + 1 only; the wider check over i and
                                ' i + 1 below can also set varmi.
                                If ScheduleData.Assignments(ders).Hours = ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(i)).Hours Then
                                    If CheckTeacherConflict(i + 1, i + 1, ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") Then
                                        varmi = True
                                    End If
                                End If

                                If CheckTeacherConflict(i, i + 1, ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") = True Then varmi = True
                            End If
                        End If
                    End If
                End If
            End If

            ' varmi_sube and sube_aktifas are read only when varmi is True, and varmi is set only
            ' after both have been assigned for the same i.
            If varmi = True Then
                For j = 0 To ScheduleData.Week.Count - 1
                    If i + 1 <> j Then
                        ' Only the slot in sube is tested for the blocker at j. Its teacher is not
                        ' checked at j; instead, the loops below look for a lesson of the same
                        ' Teachers entry at j and move it out.
                        If IsSlotAvailable(j, j, sube, "case2_senaryo6", varmi_sube, "Şubenin bu saati uygun değil.") Then
                            ' k scans every Branches entry for the lesson at j with Marks set,
                            ' load 1 and no lock.
                            For k = 0 To ScheduleData.Plan.BranchCount - 1
                                If ScheduleData.Branches(k).Marks(j) Then
                                    If ScheduleData.Branches(k).Keys(j) = 1 Then
                                        If ScheduleData.Branches(k).Locks(j) = False Then
                                            ' A matching bransno means degis_ders at j uses the
                                            ' same Teachers entry as the blocker, so it has to
                                            ' move out of j.
                                            If ScheduleData.Assignments(varmi_sube).Hours = ScheduleData.Assignments(ScheduleData.Branches(k).Weights(j)).Hours Then
                                                degis_ders = ScheduleData.Branches(k).Weights(j)
                                                degis_aktifas = ScheduleData.Branches(k).Steps(j)
                                                ' m is any period other than i + 1 and j in entry k.
                                                ' Its lesson, diger_ders, trades places with
                                                ' degis_ders.
                                                For m = 0 To ScheduleData.Week.Count - 1
                                                    If m <> i + 1 Then
                                                        If m <> j Then
                                                            If ScheduleData.Branches(k).Marks(m) Then
                                                                If ScheduleData.Branches(k).Keys(m) = 1 Then
                                                                    If ScheduleData.Branches(k).Locks(m) = False Then
                                                                        ' The blocker itself is kept out of the partner
                                                                        ' role, so the swap never involves the lesson being
                                                                        ' moved in sube.
                                                                        If ScheduleData.Branches(k).Weights(m) <> varmi_sube Then
                                                                            diger_ders = ScheduleData.Branches(k).Weights(m)
                                                                            diger_aktifas = ScheduleData.Branches(k).Steps(m)
                                                                            ' The swap needs diger_ders to pass the teacher
                                                                            ' check at j and degis_ders to pass it at m.
                                                                            If CheckTeacherConflict(j, j, diger_ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") Then
                                                                                If CheckTeacherConflict(m, m, degis_ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") Then
                                                                                    ' All three vacated slots are reset before any
                                                                                    ' write: m and j in entry k, then i in sube. The
                                                                                    ' writes then put diger_ders at j, degis_ders at m,
                                                                                    ' the blocker at j in sube, and ders over i and i +
                                                                                    ' 1.
                                                                                    ResetSlot(m, k, diger_ders, "case2_senaryo6_aaa", True)
                                                                                    ResetSlot(j, k, degis_ders, "case2_senaryo6_bbb", True)
                                                                                    ResetSlot(i, sube, varmi_sube, "case2_senaryo6_ccc", True)
                                                                                    AppState(j, k, diger_ders, 1, True, ScheduleData.Branches(k).Locks(j), "case2_senaryo6_ddd", diger_aktifas)
                                                                                    AppState(m, k, degis_ders, 1, True, ScheduleData.Branches(k).Locks(m), "case2_senaryo6_eee", degis_aktifas)
                                                                                    AppState(j, sube, varmi_sube, 1, True, ScheduleData.Branches(sube).Locks(j), "case2_senaryo6_fff", sube_aktifas)
                                                                                    AppState(i, sube, ders, 2, True, ScheduleData.Branches(sube).Locks(i), "case2_senaryo6_ggg", ogrtm_dersyeri)
                                                                                    'bundan sonra ogretmen pasife gecmesi gerektiği için  0 ladık.  Ders birlestirilince aktifliklerde kayıtlı olan dersin diger grup ders zamanı gelince aktifleşmemesi için 0 yapıyoruz.
                                                                                    AppState(i + 1, sube, ders, 2, False, ScheduleData.Branches(sube).Locks(i + 1), "case2_senaryo6_hhh", ogrtm_dersyeri)
                                                                                    TryRearrangeSameTeacherLessons = True : Exit Function
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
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
                Next j
            End If
        Next
        ' Mirror pass, reached only when the first pass finds nothing: the blocker sits at i + 1
        ' and ders needs period i open.
        For i = 0 To ScheduleData.Week.Count - 1
            varmi = False
            If ScheduleData.FindGroupIndex(i) = ScheduleData.FindGroupIndex(i + 1) Then
                If ScheduleData.Branches(sube).Marks(i + 1) Then
                    If ScheduleData.Branches(sube).Keys(i + 1) = 1 Then
                        If ScheduleData.Branches(sube).Locks(i + 1) = False Then
                            If IsSlotAvailable(i, i, sube, "case2_senaryo6", ders, "Şubenin bu saati uygun değil.") = True Then
                                varmi_sube = ScheduleData.Branches(sube).Weights(i + 1)
                                sube_aktifas = ScheduleData.Branches(sube).Steps(i + 1)
                                ' Matching Teachers entries allow the narrower check at i only,
                                ' since i + 1 is released by the blocker's move.
                                If ScheduleData.Assignments(ders).Hours = ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(i + 1)).Hours Then
                                    If CheckTeacherConflict(i, i, ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") Then
                                        varmi = True
                                    End If
                                End If

                                If CheckTeacherConflict(i, i + 1, ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") = True Then varmi = True
                            End If
                        End If
                    End If
                End If
            End If

            If varmi = True Then
                For j = 0 To ScheduleData.Week.Count - 1
                    ' j = i is skipped because ders takes period i in this pass.
                    If i <> j Then
                        If IsSlotAvailable(j, j, sube, "case2_senaryo6", varmi_sube, "Şubenin bu saati uygun değil.") Then
                            For k = 0 To ScheduleData.Plan.BranchCount - 1
                                If ScheduleData.Branches(k).Marks(j) Then
                                    ' AndAlso joins the load test and the lock test into one
                                    ' condition; both must hold.
                                    If ScheduleData.Branches(k).Keys(j) = 1 AndAlso ScheduleData.Branches(k).Locks(j) = False Then
                                        If ScheduleData.Assignments(varmi_sube).Hours = ScheduleData.Assignments(ScheduleData.Branches(k).Weights(j)).Hours Then
                                            degis_ders = ScheduleData.Branches(k).Weights(j)
                                            degis_aktifas = ScheduleData.Branches(k).Steps(j)
                                            For m = 0 To ScheduleData.Week.Count - 1
                                                ' m must avoid both i and j, as in the first pass
                                                ' with i in place of i + 1.
                                                If m <> i Then
                                                    If m <> j Then
                                                        If ScheduleData.Branches(k).Marks(m) Then
                                                            If ScheduleData.Branches(k).Keys(m) = 1 Then
                                                                If ScheduleData.Branches(k).Locks(m) = False Then
                                                                    If ScheduleData.Branches(k).Weights(m) <> varmi_sube Then
                                                                        diger_ders = ScheduleData.Branches(k).Weights(m)
                                                                        diger_aktifas = ScheduleData.Branches(k).Steps(m)
                                                                        If CheckTeacherConflict(j, j, diger_ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") Then
                                                                            If CheckTeacherConflict(m, m, degis_ders, "case2_senaryo6", "Öğretmenin bu saati uygun değil.") Then
                                                                                ResetSlot(m, k, diger_ders, "case2_senaryo6_iii", True)
                                                                                ResetSlot(j, k, degis_ders, "case2_senaryo6_jjj", True)
                                                                                ' The blocker's slot is i + 1 in this pass, so that
                                                                                ' period is the one reset in sube.
                                                                                ResetSlot(i + 1, sube, varmi_sube, "case2_senaryo6_kkk", True)
                                                                                AppState(j, k, diger_ders, 1, True, ScheduleData.Branches(k).Locks(j), "case2_senaryo6_lll", diger_aktifas)
                                                                                AppState(m, k, degis_ders, 1, True, ScheduleData.Branches(k).Locks(m), "case2_senaryo6_mmm", degis_aktifas)
                                                                                AppState(j, sube, varmi_sube, 1, True, ScheduleData.Branches(sube).Locks(j), "case2_senaryo6_nnn", sube_aktifas)
                                                                                AppState(i, sube, ders, 2, True, ScheduleData.Branches(sube).Locks(i), "case2_senaryo6_ooo", ogrtm_dersyeri)
                                                                                'bundan sonra ogretmen pasife gecmesi gerektiği için  0 ladık.  Ders birlestirilince aktifliklerde kayıtlı olan dersin diger grup ders zamanı gelince aktifleşmemesi için 0 yapıyoruz.
                                                                                AppState(i + 1, sube, ders, 2, False, ScheduleData.Branches(sube).Locks(i + 1), "case2_senaryo6_ppp", ogrtm_dersyeri)
                                                                                ' Success ends the function; otherwise the initial
                                                                                ' False is returned after both passes.
                                                                                TryRearrangeSameTeacherLessons = True : Exit Function
                                                                            End If
                                                                        End If
                                                                    End If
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
                Next j
            End If
        Next
    End Function

    ''' <summary>
    ''' Splits periods into bands 0-7, 8-14, 15-21, 22-28 and 29-35. It accepts odd periods in the
    ''' first, third and fifth bands and even periods in the second and fourth. Examples: 7 and 8
    ''' are both True across the first boundary, and 14 and 15 across the second; 0 and 9 are False.
    ''' Negative values and values of 36 or more return False.
    ''' </summary>
    Public Function IsEligibleSlotParity(ByVal saat As Integer) As Boolean
        IsEligibleSlotParity = False
        ' Negative odd values give -1 for Mod 2 rather than 1, so they fail this test, and every
        ' later band needs saat above 7.
        If saat < 8 Then
            If saat Mod 2 = 1 Then
                IsEligibleSlotParity = True : Exit Function
            End If
        End If
        ' Each band's lower test starts one past the previous band's upper bound, so each period
        ' from 0 to 35 falls in exactly one band.
        If saat > 7 Then
            If saat < 15 Then
                If saat Mod 2 = 0 Then
                    IsEligibleSlotParity = True : Exit Function
                End If
            End If
        End If
        If saat > 14 Then
            If saat < 22 Then
                If saat Mod 2 = 1 Then
                    IsEligibleSlotParity = True : Exit Function
                End If
            End If
        End If
        If saat > 21 Then
            If saat < 29 Then
                If saat Mod 2 = 0 Then
                    IsEligibleSlotParity = True : Exit Function
                End If
            End If
        End If
        ' The last band ends at 35; any higher period matches no band and keeps the initial False.
        If saat > 28 Then
            If saat < 36 Then
                If saat Mod 2 = 1 Then IsEligibleSlotParity = True
            End If
        End If
    End Function

End Class
