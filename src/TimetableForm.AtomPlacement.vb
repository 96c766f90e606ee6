' Places a two-hour block for one atom by evicting the lessons that hold the pair, then re-places
' the evicted lessons. TryPlaceAtom checks each start hour and collects up to four occupants of
' the pair. Slots 0 and 1 hold the branch's own lessons at m and m + 1, and slots 2 and 3 hold
' this teacher's lessons in the branches that Counts records. It scores each occupant and keeps
' the start hour with the lowest total. It then marks hours in ClassRows Sunday, clears the
' occupants through ResetSlot, writes the block through AppState and re-places the occupants
' through ResolveCaseTwo or TryPlaceLesson. ChainLength, Counter5, Counter10, Counter11 and
' Counter15, with IsOpen and Sunday per atom, carry state from one call to the next.
Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries to place the two-hour block of atom oakno_ for branch sube_. ogretmen_ indexes
    ''' Assignments, so it gives both the teacher (TeacherIndex) and the course. The method scores
    ''' every start hour and takes the cheapest pair that displaces at least one lesson. It removes
    ''' those lessons, writes the block, then re-places each removed lesson. It returns True only
    ''' when every re-placement succeeded. Every exit except the two IsAborted ones clears IsOpen
    ''' and Sunday for oakno_. eleman_ appears only in log text; sonyer_ is passed on unchanged to
    ''' the re-placement calls.
    ''' </summary>
    Private Function TryPlaceAtom(ByVal sube_ As Integer, ByVal ogretmen_ As Integer, ByVal oakno_ As Integer, ByVal eleman_ As Integer, ByVal sonyer_ As String) As Boolean
        Dim yerinden As Short
        Dim zz As ScheduleData.DayRecord
        Dim sonuc As String
        Dim dersToplam As Integer
        ' cevapA to cevapG hold MsgBox results as Short. A variable that no dialog assigns in a
        ' run keeps its default 0, so its test against 6 (Yes) is False and ShowFixedWarning is
        ' not called for it.
        Dim cevapA, cevapB, cevapC, cevapD, cevapE As Short
        Dim tmp_gelden_tekrar_yerinden_oacak As Integer
        Dim cevapF, cevapG As Short
        ' Starting bound for the best total. A start hour can only win with a Total strictly below
        ' the running best, and the running best only falls, so a candidate whose summed scores
        ' are 1000000 or more is never chosen.
        Const ilksonuc As Integer = 1000000
        Dim ilksonuc_ As Integer
        ' After the ordering pass, yy(k).Value holds the index (0–3) of the slot to re-place k-th,
        ' and IsMarked is set for every k.
        Dim yy(3) As SlotState
        ' One entry per start hour 0–49. The scan runs m up to Count − 2, so Count must
        ' not exceed 51 or yz(m) runs past the end.
        Dim yz(49) As ScheduleData.WeekRecord
        Dim ilk_kez As Boolean
        Dim ot, st As String
        Dim successful As Boolean
        Dim sayi As Integer
        Dim sayac As Integer
        Dim oran As Single
        Dim sayax As Short
        Dim k, p, n, r, sayx As Byte
        Dim yanit As String
        Dim toplamei As Integer
        ' Per-slot scores of the current candidate. Slots 0 and 1 are lessons of branch sube_ at m
        ' and m + 1. Slots 2 and 3 are lessons of this teacher in another branch at m and m + 1.
        Dim puan(3) As Integer
        Dim m, m1, m2, psi, topla As Integer
        Dim acikSayisi, subeAcik As Integer
        Dim sua As String
        Dim kk As Short
        Dim dogru As Integer
        Dim yanlis, say As Short
        Dim ciftSayisi, bolen As Integer
        Dim ikiliSayisi, bz As Short
        Dim sat As Integer
        Dim j As Short
        ' Running maximum Id during one pass of the ordering loop. It restarts at −3200000 at the
        ' start of each pass.
        Dim ortayavurulancaenozmindeger As Integer

        ' Counter11 counts calls. Only the abandon and no-candidate paths set it back to 0.
        Counter11 = Counter11 + 1

        successful = False
        sayi = Counter10
        sayac = 0
        ' Rnd with a positive argument returns the next number in [0, 1), so CInt gives sayi_ a
        ' value of 0 or 1. sayi_ is only appended to the tag strings passed to ResetSlot and
        ' AppState.
        Randomize(DateAndTime.Timer)
        Dim sayi_ As Integer
        sayi_ = CInt(Rnd(100))

        ' Every order entry starts unmarked with Value −1. The ordering pass later overwrites all
        ' four.
        For k = 0 To 3
            yy(k).IsMarked = False
            yy(k).Value = -1
            yy(k).IsLocked = False
        Next

        For sayx = 0 To 49
            yz(sayx).Initialize()
        Next
        ' zz receives a copy of the winning candidate after the scan. Until then it stays in its
        ' cleared state.
        zz.Initialize()

        Dim al(3) As Boolean
        Dim puff(3) As ScheduleData.LessonSlot
        ilk_kez = False
        ' ilksonuc_ is the running best total. sayax is set to the winning start hour whenever
        ' this bound is lowered.
        ilksonuc_ = ilksonuc

        ' An abort at entry returns False. The only state changed is Counter11, and ChainLength,
        ' IsOpen and Sunday are left untouched.
        If IsAborted Then GoTo çıkış

        ' DoEvents runs queued UI events before the scan. IsAborted is tested on both sides, so a
        ' IsAborted set while those events run still ends the call with False before any schedule
        ' data is changed.
        Application.DoEvents()
        If IsAborted Then GoTo çıkış
        ' IsOpen stays True across nested calls for this atom until an exit clears it together
        ' with Sunday; ilk_kez notes whether this call was the one that set it.
        If ScheduleData.ClassRows(oakno_).IsOpen = False Then
            ilk_kez = True
            ScheduleData.ClassRows(oakno_).IsOpen = True
        End If
        sayac = ChainLength

        ' sayax = −1 means that no start hour has been chosen. It stays −1 when no candidate
        ' displaces a lesson, and that leads to the no-candidate exit.
        sayax = -1
        yanit = CStr(1)
        If CDbl(yanit) = 6 Then ShowFixedWarning()
        If IsTraceLogEnabled Then
            LogLine = "Atom=" & oakno_ & " Yerleştirilemeyen " & Str(eleman_) & " " & Str(ChainLength) & " " & ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Subject & " " & ScheduleData.Branches(sube_).Title & "_şubesi " & sayax & "_sırası  Case=2"
            WriteLine(1, TAB(), LogLine)
        End If
        ' The increment comes before the limit test, so the test counts this call. Example: with
        ' MaxChainLength = 5, the sixth call made without an intervening success sees 6 > 5 and
        ' abandons.
        ChainLength = ChainLength + 1

        If ScheduleData.IsTraceFileEnabled Then WriteLine(112, "case2_senaryo122 " & ChainLength)
        ' In this method ChainLength rises once per call and falls only on full success. Once it
        ' passes MaxChainLength the attempt is abandoned, and the shared counters Counter5, ChainLength,
        ' Counter10 and Counter11 go back to 0 so the next call counts afresh.
        If ChainLength > MaxChainLength Then
            Counter15 = 0
            successful = False
            ScheduleData.ClassRows(oakno_).IsOpen = False
            For k = 0 To 49
                ScheduleData.ClassRows(oakno_).Sunday(k) = False
            Next
            Counter5 = 0
            ChainLength = 0
            Counter11 = 0
            Counter10 = 0

            GoTo çıkış
        End If
        ot = ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Subject
        st = ScheduleData.Assignments(ogretmen_).Room

        ' Every start hour's record is reset to four empty slots with Id 500000000, Enabled False,
        ' Level 0 and Total 2000000. Start hours that the scan rejects keep Total 2000000, and
        ' that value appears in the step dialog listing.
        For p = 0 To 49
            For n = 0 To 3
                yz(p).Weeks(n).IsHidden = False
                yz(p).Weeks(n).Kind = 0
                yz(p).Weeks(n).StartColumn = -1
                yz(p).Weeks(n).Level = -1
                yz(p).Weeks(n).IsLocked = False
                yz(p).Weeks(n).Title = CStr(0)
                yz(p).Weeks(n).Span = -1
                yz(p).Weeks(n).StartRow = -1
                yz(p).Weeks(n).Id = 500000000
            Next
            yz(p).Enabled = False
            yz(p).Level = 0
            yz(p).Total = 2000000
        Next

        ' zz is cleared the same way. IsSelected starts False on every slot, and the ordering pass
        ' relies on this until the copy below resets it again.
        For n = 0 To 3
            zz.Days(n).IsHidden = False
            zz.Days(n).Kind = 0
            zz.Days(n).StartColumn = -1
            zz.Days(n).Level = -1
            zz.Days(n).IsLocked = False
            zz.Days(n).Title = CStr(0)
            zz.Days(n).Span = -1
            zz.Days(n).StartRow = -1
            zz.Days(n).IsSelected = False
        Next
        zz.Enabled = False
        zz.Level = 0

        ' m is the first hour of the pair (m, m + 1). Stopping at Count − 2 keeps m + 1 in
        ' range. Count keeps m so the chosen start hour can be read back from the record.
        For m = 0 To ScheduleData.Week.Count - 2
            yz(m).Count = CShort(m)
            ' Start hours already marked Sunday for this atom are skipped. The marks build up while
            ' IsOpen stays set; for an atom displaced earlier they include the start hour it
            ' was removed from.
            If ScheduleData.ClassRows(oakno_).Sunday(m) = False Then
                ' CanAssignLesson checks a length-2 placement from hour m for branch sube_ and
                ' assignment ogretmen_. When it refuses, sonuc becomes the Note of start hour m.
                If CanAssignLesson(m, m, sube_, 2, "cosmos_case2_senaryo122", ogretmen_, sonuc) Then
                    ' Both hours must be unselected for the teacher. Whichever of them is
                    ' selected, the Note goes on m + 1.
                    If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Selected(m) = False Then
                        If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Selected(m + 1) = False Then
                            ' The teacher's Flags must be set at m. When Flags(m + 1) is clear,
                            ' both hours get notes and the jump to nxt skips the rest of this
                            ' start hour.
                            If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Flags(m) Then
                                If m < 49 Then
                                    If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Flags(m + 1) = False Then
                                        yz(m + 1).Note = "Öğretmenin bu saati açık değil"
                                        yz(m).Note = "Öğretmenin sonraki saati açık değil"
                                        GoTo nxt
                                    End If
                                End If
                                ' Both hours must fall in the same FindGroupIndex group. Example:
                                ' if hours 6 and 7 return different group indexes, start hour 6 is
                                ' rejected with the Note below.
                                psi = ScheduleData.FindGroupIndex(m)
                                topla = ScheduleData.FindGroupIndex(m + 1)
                                If psi = topla Then
                                    ' Branch sube_ must be Active at both hours. Otherwise start
                                    ' hour m gets a Note and stays disabled.
                                    If ScheduleData.Branches(sube_).Active(m) Then
                                        If ScheduleData.Branches(sube_).Active(m + 1) Then
                                            ' Enabled marks m as having passed every check,
                                            ' whether or not the pair displaces anything. Only the
                                            ' occupant test further down decides whether m can
                                            ' win.
                                            yz(m).Enabled = True
                                            If sube_ = 4 Then
                                                If m = 5 Or m = 12 Or m = 19 Or m = 26 Or m = 33 Then
                                                    psi = topla
                                                End If
                                            End If
                                            ' Counter15 counts start hours that pass the checks,
                                            ' across calls. The failure exits reset it to 0, and
                                            ' the success path leaves it as it is.
                                            Counter15 = Counter15 + 1
                                            ' A value of −1 in m1 or m2 means that no lesson of
                                            ' this teacher in another branch was found at m or at
                                            ' m + 1.
                                            m1 = -1
                                            m2 = -1
                                            ' Slots 0 and 1 record branch sube_'s own lessons over
                                            ' the pair. Keys 1 is a single and Keys 2 a double,
                                            ' and Keys 0 fills nothing. A filled slot stores the
                                            ' assignment from Weights (StartColumn), the branch
                                            ' (StartRow), the lesson's start hour (Span) and the
                                            ' value from Steps (Level). Level later picks the
                                            ' ClassRows entry to mark. Each fill adds 1 to
                                            ' yz(m).Level, so yz(m).Level ends as the number of
                                            ' filled slots.
                                            If ScheduleData.Branches(sube_).Keys(m) = 1 Then
                                                yz(m).Weeks(0).IsHidden = True
                                                yz(m).Level = yz(m).Level + 1
                                                yz(m).Weeks(0).StartColumn = ScheduleData.Branches(sube_).Weights(m)
                                                yz(m).Weeks(0).Kind = 1
                                                yz(m).Weeks(0).StartRow = sube_
                                                yz(m).Weeks(0).Span = m
                                                yz(m).Weeks(0).IsLocked = True
                                                yz(m).Weeks(0).Level = ScheduleData.Branches(sube_).Steps(m)
                                                yz(m).Weeks(0).Remark = "aaa"
                                                ' A single at m says nothing about m + 1, so m + 1
                                                ' is checked on its own. A single or double found
                                                ' there goes to slot 1 with Span m + 1.
                                                If ScheduleData.Branches(sube_).Keys(m + 1) = 1 Then
                                                    yz(m).Weeks(1).IsHidden = True
                                                    yz(m).Level = yz(m).Level + 1
                                                    yz(m).Weeks(1).StartColumn = ScheduleData.Branches(sube_).Weights(m + 1)
                                                    yz(m).Weeks(1).Kind = 1
                                                    yz(m).Weeks(1).StartRow = sube_
                                                    yz(m).Weeks(1).Span = m + 1
                                                    yz(m).Weeks(1).IsLocked = True
                                                    yz(m).Weeks(1).Level = ScheduleData.Branches(sube_).Steps(m + 1)
                                                    yz(m).Weeks(1).Remark = "bbb"
                                                End If
                                                If ScheduleData.Branches(sube_).Keys(m + 1) = 2 Then
                                                    yz(m).Weeks(1).IsHidden = True
                                                    yz(m).Level = yz(m).Level + 1
                                                    yz(m).Weeks(1).StartColumn = ScheduleData.Branches(sube_).Weights(m + 1)
                                                    yz(m).Weeks(1).Kind = 2
                                                    yz(m).Weeks(1).StartRow = sube_
                                                    yz(m).Weeks(1).Span = m + 1
                                                    yz(m).Weeks(1).IsLocked = True
                                                    yz(m).Weeks(1).Level = ScheduleData.Branches(sube_).Steps(m + 1)
                                                    yz(m).Weeks(1).Remark = "ccc"
                                                End If
                                            End If
                                            ' A double that starts at m covers both hours, so slot
                                            ' 1 stays empty. A double that started at m − 1 is
                                            ' recorded from m − 1, with that hour's Weights and
                                            ' Steps and IsLocked False, and m + 1 is then checked
                                            ' separately.
                                            If ScheduleData.Branches(sube_).Keys(m) = 2 Then
                                                If ScheduleData.Branches(sube_).BlockStarts(m) Then
                                                    yz(m).Weeks(0).IsHidden = True
                                                    yz(m).Level = yz(m).Level + 1
                                                    yz(m).Weeks(0).StartColumn = ScheduleData.Branches(sube_).Weights(m)
                                                    yz(m).Weeks(0).Kind = 2
                                                    yz(m).Weeks(0).StartRow = sube_
                                                    yz(m).Weeks(0).Span = m
                                                    yz(m).Weeks(0).IsLocked = True
                                                    yz(m).Weeks(0).Level = ScheduleData.Branches(sube_).Steps(m)
                                                    yz(m).Weeks(0).Remark = "ddd"
                                                End If
                                                If ScheduleData.Branches(sube_).BlockStarts(m) = False Then
                                                    yz(m).Weeks(0).IsHidden = True
                                                    yz(m).Level = yz(m).Level + 1
                                                    yz(m).Weeks(0).StartColumn = ScheduleData.Branches(sube_).Weights(m - 1)
                                                    yz(m).Weeks(0).Kind = 2
                                                    yz(m).Weeks(0).StartRow = sube_
                                                    yz(m).Weeks(0).Span = m - 1
                                                    yz(m).Weeks(0).IsLocked = False
                                                    yz(m).Weeks(0).Level = ScheduleData.Branches(sube_).Steps(m - 1)
                                                    yz(m).Weeks(0).Remark = "eee"
                                                    If ScheduleData.Branches(sube_).Keys(m + 1) = 1 Then
                                                        yz(m).Weeks(1).IsHidden = True
                                                        yz(m).Level = yz(m).Level + 1
                                                        yz(m).Weeks(1).StartColumn = ScheduleData.Branches(sube_).Weights(m + 1)
                                                        yz(m).Weeks(1).Kind = 1
                                                        yz(m).Weeks(1).StartRow = sube_
                                                        yz(m).Weeks(1).Span = m + 1
                                                        yz(m).Weeks(1).IsLocked = True
                                                        yz(m).Weeks(1).Level = ScheduleData.Branches(sube_).Steps(m + 1)
                                                        yz(m).Weeks(1).Remark = "fff"
                                                    End If
                                                    If ScheduleData.Branches(sube_).Keys(m + 1) = 2 Then
                                                        yz(m).Weeks(1).IsHidden = True
                                                        yz(m).Level = yz(m).Level + 1
                                                        yz(m).Weeks(1).StartColumn = ScheduleData.Branches(sube_).Weights(m + 1)
                                                        yz(m).Weeks(1).Kind = 2
                                                        yz(m).Weeks(1).StartRow = sube_
                                                        yz(m).Weeks(1).Span = m + 1
                                                        yz(m).Weeks(1).IsLocked = True
                                                        yz(m).Weeks(1).Level = ScheduleData.Branches(sube_).Steps(m + 1)
                                                        yz(m).Weeks(1).Remark = "ggg"
                                                    End If
                                                End If
                                            End If
                                            ' With no lesson at m, only hour m + 1 can give an
                                            ' occupant for this branch, and it goes to slot 1.
                                            If ScheduleData.Branches(sube_).Keys(m) = 0 Then
                                                If ScheduleData.Branches(sube_).Keys(m + 1) = 1 Then
                                                    yz(m).Weeks(1).IsHidden = True
                                                    yz(m).Level = yz(m).Level + 1
                                                    yz(m).Weeks(1).StartColumn = ScheduleData.Branches(sube_).Weights(m + 1)
                                                    yz(m).Weeks(1).Kind = 1
                                                    yz(m).Weeks(1).StartRow = sube_
                                                    yz(m).Weeks(1).Span = m + 1
                                                    yz(m).Weeks(1).IsLocked = True
                                                    yz(m).Weeks(1).Level = ScheduleData.Branches(sube_).Steps(m + 1)
                                                    yz(m).Weeks(1).Remark = "hhh"
                                                End If
                                                If ScheduleData.Branches(sube_).Keys(m + 1) = 2 Then
                                                    yz(m).Weeks(1).IsHidden = True
                                                    yz(m).Level = yz(m).Level + 1
                                                    yz(m).Weeks(1).StartColumn = ScheduleData.Branches(sube_).Weights(m + 1)
                                                    yz(m).Weeks(1).Kind = 2
                                                    yz(m).Weeks(1).StartRow = sube_
                                                    yz(m).Weeks(1).Span = m + 1
                                                    yz(m).Weeks(1).IsLocked = True
                                                    yz(m).Weeks(1).Level = ScheduleData.Branches(sube_).Steps(m + 1)
                                                    yz(m).Weeks(1).Remark = "iii"
                                                End If
                                            End If
                                            ' Marks(m) says the teacher is busy at m, and
                                            ' Counts(m) gives the branch of that lesson. A lesson
                                            ' in sube_ itself is already in slot 0 or 1, so m1 is
                                            ' reset to −1 and slot 2 is not filled twice.
                                            If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Marks(m) Then
                                                m1 = ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Counts(m)
                                            End If
                                            If m1 = sube_ Then
                                                m1 = -1
                                            End If
                                            ' A single of this teacher at m in branch m1 goes to
                                            ' slot 2. Slot 3 is then filled from Counts(m + 1),
                                            ' unless that branch is sube_.
                                            If m1 <> -1 Then
                                                If ScheduleData.Branches(m1).Keys(m) = 1 Then
                                                    yz(m).Weeks(2).IsHidden = True
                                                    yz(m).Level = yz(m).Level + 1
                                                    yz(m).Weeks(2).StartColumn = ScheduleData.Branches(m1).Weights(m)
                                                    yz(m).Weeks(2).Kind = 1
                                                    yz(m).Weeks(2).StartRow = m1
                                                    yz(m).Weeks(2).Span = m
                                                    yz(m).Weeks(2).IsLocked = True
                                                    yz(m).Weeks(2).Level = ScheduleData.Branches(m1).Steps(m)
                                                    yz(m).Weeks(2).Remark = "jjj"
                                                    If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Marks(m + 1) Then
                                                        m2 = ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Counts(m + 1)
                                                        If m2 <> sube_ Then
                                                            If ScheduleData.Branches(m2).Keys(m + 1) = 1 Then
                                                                yz(m).Weeks(3).IsHidden = True
                                                                yz(m).Level = yz(m).Level + 1
                                                                yz(m).Weeks(3).StartColumn = ScheduleData.Branches(m2).Weights(m + 1)
                                                                yz(m).Weeks(3).Kind = 1
                                                                yz(m).Weeks(3).StartRow = m2
                                                                yz(m).Weeks(3).Span = m + 1
                                                                yz(m).Weeks(3).IsLocked = True
                                                                yz(m).Weeks(3).Level = ScheduleData.Branches(m2).Steps(m + 1)
                                                                yz(m).Weeks(3).Remark = "kkk"
                                                            End If
                                                            If ScheduleData.Branches(m2).Keys(m + 1) = 2 Then
                                                                yz(m).Weeks(3).IsHidden = True
                                                                yz(m).Level = yz(m).Level + 1
                                                                yz(m).Weeks(3).StartColumn = ScheduleData.Branches(m2).Weights(m + 1)
                                                                yz(m).Weeks(3).Kind = 2
                                                                yz(m).Weeks(3).StartRow = m2
                                                                yz(m).Weeks(3).Span = m + 1
                                                                yz(m).Weeks(3).Level = ScheduleData.Branches(m2).Steps(m + 1)
                                                                yz(m).Weeks(3).Remark = "lll"
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                                ' A double in branch m1 that starts at m also covers
                                                ' m + 1, so slot 3 stays empty. A double begun at m
                                                ' − 1 goes to slot 2 from m − 1, and m + 1 is
                                                ' checked separately.
                                                If ScheduleData.Branches(m1).Keys(m) = 2 Then
                                                    If ScheduleData.Branches(m1).BlockStarts(m) Then
                                                        yz(m).Weeks(2).IsHidden = True
                                                        yz(m).Level = yz(m).Level + 1

                                                        yanit = ScheduleData.Assignments(ScheduleData.Branches(m1).Weights(m)).Room

                                                        yz(m).Weeks(2).StartColumn = ScheduleData.Branches(m1).Weights(m)
                                                        yz(m).Weeks(2).Kind = 2
                                                        yz(m).Weeks(2).StartRow = m1
                                                        yz(m).Weeks(2).Span = m
                                                        yz(m).Weeks(2).IsLocked = True
                                                        yz(m).Weeks(2).Level = ScheduleData.Branches(m1).Steps(m)
                                                        yz(m).Weeks(2).Remark = "mmm"
                                                    End If
                                                    If ScheduleData.Branches(m1).BlockStarts(m) = False Then
                                                        yz(m).Weeks(2).IsHidden = True
                                                        yz(m).Level = yz(m).Level + 1
                                                        yz(m).Weeks(2).StartColumn = ScheduleData.Branches(m1).Weights(m - 1)
                                                        yz(m).Weeks(2).Kind = 2
                                                        yz(m).Weeks(2).StartRow = m1
                                                        yz(m).Weeks(2).Span = m - 1
                                                        yz(m).Weeks(2).IsLocked = True
                                                        yz(m).Weeks(2).Level = ScheduleData.Branches(m1).Steps(m - 1)
                                                        yz(m).Weeks(2).Remark = "nnn"
                                                        If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Marks(m + 1) Then
                                                            yanit = ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Subject

                                                            m2 = ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Counts(m + 1)
                                                            ' Only on this path must the lesson at m + 1 also
                                                            ' belong to a cell whose teacher has this teacher's
                                                            ' name. And does not short-circuit, so
                                                            ' Branches(m2) is read even when m2 equals sube_.
                                                            If m2 <> sube_ And yanit = ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(m2).Weights(m + 1)).Hours).Subject Then
                                                                If ScheduleData.Branches(m2).Keys(m + 1) = 1 Then
                                                                    yz(m).Weeks(3).IsHidden = True
                                                                    yz(m).Level = yz(m).Level + 1
                                                                    yz(m).Weeks(3).StartColumn = ScheduleData.Branches(m2).Weights(m + 1)
                                                                    yz(m).Weeks(3).Kind = 1
                                                                    yz(m).Weeks(3).StartRow = m2
                                                                    yz(m).Weeks(3).Span = m + 1
                                                                    yz(m).Weeks(3).IsLocked = True
                                                                    yz(m).Weeks(3).Level = ScheduleData.Branches(m2).Steps(m + 1)
                                                                    yz(m).Weeks(3).Remark = "ooo"
                                                                End If
                                                                If ScheduleData.Branches(m2).Keys(m + 1) = 2 Then
                                                                    yz(m).Weeks(3).IsHidden = True
                                                                    yz(m).Level = yz(m).Level + 1
                                                                    yz(m).Weeks(3).StartColumn = ScheduleData.Branches(m2).Weights(m + 1)
                                                                    yz(m).Weeks(3).Kind = 2
                                                                    yz(m).Weeks(3).StartRow = m2
                                                                    yz(m).Weeks(3).Span = m + 1

                                                                    If yz(m).Weeks(3).Span = 49 Then ShowFixedWarning()
                                                                    yz(m).Weeks(3).IsLocked = True
                                                                    yz(m).Weeks(3).Level = ScheduleData.Branches(m2).Steps(m + 1)
                                                                    yz(m).Weeks(3).Remark = "ööö"
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' When m gives no outside lesson of this teacher, m +
                                            ' 1 is still checked. On this path m2 must also differ
                                            ' from −1 before Branches(m2) is read.
                                            If m1 = -1 Then
                                                If ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Marks(m + 1) Then
                                                    m2 = ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Counts(m + 1)
                                                    If m2 <> sube_ And m2 <> -1 Then
                                                        If ScheduleData.Branches(m2).Keys(m + 1) = 1 Then
                                                            yz(m).Weeks(3).IsHidden = True
                                                            yz(m).Level = yz(m).Level + 1
                                                            yz(m).Weeks(3).StartColumn = ScheduleData.Branches(m2).Weights(m + 1)
                                                            yz(m).Weeks(3).Kind = 1
                                                            yz(m).Weeks(3).StartRow = m2
                                                            yz(m).Weeks(3).Span = m + 1
                                                            yz(m).Weeks(3).IsLocked = True
                                                            yz(m).Weeks(3).Level = ScheduleData.Branches(m2).Steps(m + 1)
                                                            yz(m).Weeks(3).Remark = "ppp"
                                                        End If
                                                        If ScheduleData.Branches(m2).Keys(m + 1) = 2 Then
                                                            yz(m).Weeks(3).IsHidden = True
                                                            yz(m).Level = yz(m).Level + 1
                                                            yz(m).Weeks(3).StartColumn = ScheduleData.Branches(m2).Weights(m + 1)
                                                            yz(m).Weeks(3).Kind = 2
                                                            yz(m).Weeks(3).StartRow = m2
                                                            yz(m).Weeks(3).Span = m + 1
                                                            yz(m).Weeks(3).IsLocked = True
                                                            yz(m).Weeks(3).Level = ScheduleData.Branches(m2).Steps(m + 1)
                                                            yz(m).Weeks(3).Remark = "rrr"
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' Each filled slot is scored from the displaced
                                            ' lesson's teacher, course and branch, and an empty
                                            ' slot keeps 0. The lowest Total wins, so a subtracted
                                            ' term makes a lesson cheaper to displace and an added
                                            ' term makes it dearer.
                                            For sayx = 0 To 3
                                                puan(sayx) = 0
                                                If yz(m).Weeks(sayx).IsHidden = True Then
                                                    ' ciftSayisi and bolen both come from the displaced
                                                    ' lesson's teacher, found through
                                                    ' Assignments(StartColumn).Hours.
                                                    ciftSayisi = CountAdjacentTeacherSlots(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Hours)
                                                    bolen = CountDoubleBlocksOfTeacher(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Hours)
                                                    ' Dividing by 1 when bolen is 0 avoids a division by
                                                    ' zero. Example: TeacherOpenHoursWeight = 3,
                                                    ' ciftSayisi = 5 and bolen = 2 give CInt(−7.5) = −8.
                                                    ' With bolen = 0 the same values give −15.
                                                    If bolen = 0 Then
                                                        puan(sayx) = CInt(puan(sayx) - TeacherOpenHoursWeight * ciftSayisi / 1)
                                                    Else
                                                        puan(sayx) = CInt(puan(sayx) - (TeacherOpenHoursWeight * ciftSayisi) / bolen)
                                                    End If

                                                    ' The index Level − Version must lie within
                                                    ' LessonCounts and the other per-level arrays, so
                                                    ' each branch's Level must be at least Version.
                                                    puan(sayx) = puan(sayx) - CourseBlocksWeight * ScheduleData.Courses(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Row).Ends(ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Kind - ScheduleData.Plan.Version)
                                                    ' GetTotalHours takes the assignment index, while
                                                    ' the teacher functions above take the teacher index
                                                    ' read from Hours. The course arrays are indexed by
                                                    ' the branch's Kind minus Plan.Version.
                                                    puan(sayx) = puan(sayx) + TeacherLoadWeight * GetTotalHours(yz(m).Weeks(sayx).StartColumn)

                                                    puan(sayx) = puan(sayx) + CourseHoursWeight * ScheduleData.Courses(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Row).Starts(ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Kind - ScheduleData.Plan.Version)

                                                    puan(sayx) = puan(sayx) + TeacherDoubleBlocksWeight * CountDoubleBlocksOfTeacher(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Hours)

                                                    ' The divisor here is GetTotalHours of the
                                                    ' assignment. A zero total makes the quotient
                                                    ' infinite or NaN, and CInt on the next line then
                                                    ' throws OverflowException. Example: 6 open hours
                                                    ' out of 24 give oran = 0.25.
                                                    oran = CountOpenHoursOfTeacher(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Hours) / GetTotalHours(yz(m).Weeks(sayx).StartColumn)
                                                    puan(sayx) = CInt(puan(sayx) - TeacherOpenHoursWeight * oran)

                                                    For n = 0 To ScheduleData.Courses(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Row).Ends(ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Kind - ScheduleData.Plan.Version) - 1
                                                    Next
                                                    ' ikiliSayisi counts the entries 0 to Ends − 1 of
                                                    ' the course's Days Flags that equal 2. Example: 3
                                                    ' such entries with DoubleBlockWeight = 10 add 30.
                                                    ikiliSayisi = 0
                                                    For bz = 0 To ScheduleData.Courses(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Row).Ends(ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Kind - ScheduleData.Plan.Version) - 1
                                                        If ScheduleData.Courses(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Row).Days(ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Kind - ScheduleData.Plan.Version).Flags(bz) = 2 Then
                                                            ikiliSayisi = ikiliSayisi + 1
                                                        End If
                                                    Next

                                                    puan(sayx) = puan(sayx) + DoubleBlockWeight * ikiliSayisi
                                                    ' Example: DoubleBlockWeight = 10, DoubleCounts = 3 and
                                                    ' LessonCounts = 4 add CInt(30 / 4) = CInt(7.5) = 8,
                                                    ' since CInt rounds halves to even.
                                                    puan(sayx) = CInt(puan(sayx) + (DoubleBlockWeight * ScheduleData.Courses(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Row).Starts(ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Kind - ScheduleData.Plan.Version)) / ScheduleData.Courses(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Row).Ends(ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Kind - ScheduleData.Plan.Version))
                                                    ' acikSayisi counts the week hours flagged for the
                                                    ' displaced lesson's teacher. Example:
                                                    ' TeacherSlackWeight = 4 with 20 flagged hours and
                                                    ' 10 lessons from CountLessons subtracts 8. A zero
                                                    ' lesson count overflows in CInt, as above.
                                                    acikSayisi = 0
                                                    For n = 0 To ScheduleData.Week.Count - 1
                                                        If ScheduleData.Teachers(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Hours).Flags(n) Then acikSayisi = acikSayisi + 1
                                                    Next
                                                    puan(sayx) = CInt(puan(sayx) - TeacherSlackWeight * (acikSayisi / CountLessons(ScheduleData.Assignments(yz(m).Weeks(sayx).StartColumn).Hours, dersToplam)))

                                                    ' CountDoubleHoursByte takes the branch index
                                                    ' StartRow, not the teacher or the assignment.
                                                    puan(sayx) = puan(sayx) + CountDoubleHoursByte(yz(m).Weeks(sayx).StartRow) * BranchDoubleHoursWeight

                                                    ' Int floors toward negative infinity: with
                                                    ' ScoreDivisor = 2, a score of −7 becomes −4, not −3.
                                                    puan(sayx) = CInt(Int(puan(sayx) / ScoreDivisor))

                                                    ' subeAcik counts the Active hours over the whole
                                                    ' week of the displaced lesson's branch, and that
                                                    ' branch can differ from sube_ for slots 2 and 3.
                                                    subeAcik = 0
                                                    For n = 0 To ScheduleData.Week.Count - 1
                                                        If ScheduleData.Branches(yz(m).Weeks(sayx).StartRow).Active(n) Then
                                                            subeAcik = subeAcik + 1
                                                        End If
                                                    Next

                                                    ' Open hours of the displaced lesson's branch lower
                                                    ' the score, and a double loses half as much. With
                                                    ' 30 open hours and BranchOpenHoursWeight = 2, a single loses 60
                                                    ' and a double 30.
                                                    If yz(m).Weeks(sayx).Kind = 1 Then
                                                        puan(sayx) = puan(sayx) - subeAcik * BranchOpenHoursWeight
                                                    End If

                                                    If yz(m).Weeks(sayx).Kind = 2 Then
                                                        puan(sayx) = CInt(puan(sayx) - subeAcik * BranchOpenHoursWeight / 2)
                                                    End If
                                                End If
                                                ' This line runs for every slot, so an empty slot's
                                                ' Id becomes 0 rather than 500000000. The ordering
                                                ' pass later skips empty slots through IsHidden.
                                                yz(m).Weeks(sayx).Id = puan(sayx)
                                            Next
                                            ' Empty slots add 0. Example: slot scores −40, 0, −15
                                            ' and 0 give Total −55.
                                            toplamei = puan(0) + puan(1) + puan(2) + puan(3)
                                            yz(m).Total = toplamei

                                            ' Only a pair that displaces at least one lesson can
                                            ' win, whatever its Total. The strict less-than keeps
                                            ' the earliest start hour on a tie: with Total −55 at
                                            ' both 3 and 10, hour 3 stays chosen.
                                            If yz(m).Weeks(0).IsHidden = True Or yz(m).Weeks(1).IsHidden = True Or yz(m).Weeks(2).IsHidden = True Or yz(m).Weeks(3).IsHidden = True Then
                                                If yz(m).Total < ilksonuc_ Then
                                                    ilksonuc_ = yz(m).Total
                                                    sayax = yz(m).Count
                                                    zz.Count = sayax
                                                End If
                                            Else
                                                psi = sube_
                                            End If
                                        Else
                                            yz(m).Note = "Sonraki saati açık değil..."
                                        End If
                                    End If
                                Else
                                    yz(m).Note = "Bir sonraki saat ertesi güne sarkıyor..."
                                End If
                            Else
                                yz(m).Note = "Öğretmenin bu saati kapalı."
                            End If
                        Else
                            yz(m + 1).Note = "Program başlamadan atanan ders"
                        End If
                    Else
                        yz(m + 1).Note = "Program başlamadan atanan ders"
                    End If
                Else
                    yz(m).Note = sonuc
                End If
            Else
                yz(m).Note = "sdbc_Çift"
            End If
            If sube_ = 7 Or sube_ = 8 Then
                If m = 5 Then GoTo nxt
                If m = 6 Then GoTo nxt
                If m = 12 Then GoTo nxt
                If m = 13 Then GoTo nxt
                If m = 19 Then GoTo nxt
                If m = 20 Then GoTo nxt
                If m = 26 Then GoTo nxt
                If m = 27 Then GoTo nxt
                If m = 33 Then GoTo nxt
                If yz(m).Enabled = False Then psi = sube_
            Else
                If m = 6 Then GoTo nxt
                If m = 13 Then GoTo nxt
                If m = 20 Then GoTo nxt
                If m = 27 Then GoTo nxt
                If yz(m).Enabled = False Then psi = sube_
            End If
nxt:

        Next
        ' Hour 49 gets a fixed Note so that the step dialog listing shows a reason for it.
        yz(49).Note = "En son saate ikili öbek yerleşemez."

        ' The step dialog lists each start hour 0–49 with its Count, Enabled, Total, Note and
        ' Level. A separator follows hours 7, 17, 27, 37 and 47. The text ends with the chosen
        ' hour, the best total and the counts of enabled and rejected hours.
        If ShowStepDialogs Then
            dogru = 0
            yanlis = 0
            sua = ""
            PairSlotScores.Initialize()
            For kk = 0 To 49
                PairSlotScores(0).Entries(kk).IsBusy = False
                PairSlotScores(0).Entries(kk).IsFixed = False
                PairSlotScores(1).Entries(kk).IsBusy = False
                PairSlotScores(1).Entries(kk).IsFixed = False
            Next
            For kk = 0 To 49
                sua = sua & yz(kk).Count & "  " & yz(kk).Enabled & "  " & yz(kk).Total & "     " & yz(kk).Note & " yerinden oacakların sayısı: " & yz(kk).Level & vbCr
                If yz(kk).Enabled Then
                    dogru = dogru + 1
                Else
                    yanlis = yanlis + 1
                End If
                If kk Mod 10 = 7 Then sua = sua & "-----------------" & vbCr
                ' PairSlotScores(0) receives each start hour's Total and Enabled. ColorRankedRows
                ' reads them below to colour the rows.
                PairSlotScores(0).Entries(kk).Index = yz(kk).Total
                PairSlotScores(0).Entries(kk).IsFixed = yz(kk).Enabled
            Next
            sua = sua & sayax & "  " & ilksonuc_ & "     "
            sua = sua & "Doğru Sayısı= " & dogru & "     "
            sua = sua & "Yalnış Sayısı= " & yanlis
            If ShowStepDialogs Then
                ' Row 0 carries the headers and rows 1 to 50 carry the hour labels in column 1.
                ' From column 2 there is one column per branch or per teacher, as chosen by the
                ' radio buttons.
                ScheduleGrid.Clear()
                ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
                ScheduleGrid.set_MergeCol(0, True)
                For sat = 0 To 49
                    ScheduleGrid.set_TextMatrix(sat + 1, 1, sat & ". Saat")
                Next
                If BranchColumnRadio.Checked Then
                    For m = 0 To ScheduleData.Plan.BranchCount - 1
                        ScheduleGrid.set_TextMatrix(0, 2 + m, ScheduleData.Branches(m).Title)
                    Next
                End If
                If ByTeacherRadio.Checked Then
                    For m = 0 To ScheduleData.Plan.TeacherCount - 1
                        ScheduleGrid.set_TextMatrix(0, 2 + m, ScheduleData.Teachers(m).Teacher)
                    Next
                End If
                ScheduleData.RenderGrid(1, "belekli")
                ColorRankedRows(sube_, PairSlotScores(0), 6)
            End If
            yerinden = 0
            For r = 0 To 3
                If zz.Days(r).IsHidden Then
                    yerinden = yerinden + 1
                    EnterNesting()
                End If
            Next
            ' MsgBox returns 6 for Yes and 7 for No. No switches ShowStepDialogs off, so this and later
            ' debug dialogs stop until ShowStepDialogs is set again.
            yanit = CStr(MsgBox(sua, MsgBoxStyle.YesNoCancel))
            If CDbl(yanit) = 7 Then ShowStepDialogs = False
            If CDbl(yanit) = 6 Then ShowFixedWarning()
        End If

        ' Marking the chosen start stops a later call for the same atom, while IsOpen holds,
        ' from choosing it again.
        If sayax <> -1 Then
            ScheduleData.ClassRows(oakno_).Sunday(sayax) = True
        End If

        ' With no candidate, the attempt ends with False and the same state and counter reset as
        ' when MaxChainLength is exceeded.
        If sayax = -1 Then
            ' In step mode, the Sunday mark of every hour for this atom is shown before the marks
            ' are cleared.
            If ShowStepDialogs Then
                sua = ""
                For kk = 0 To 49
                    sua = sua & kk & "  " & ScheduleData.ClassRows(oakno_).Sunday(kk) & vbCr
                Next
                sua = sua & vbCr
                yanit = CStr(MsgBox(sua, MsgBoxStyle.YesNoCancel))
                If CDbl(yanit) = 6 Then ShowFixedWarning()
            End If
            Counter15 = 0
            successful = False
            ScheduleData.ClassRows(oakno_).IsOpen = False
            For k = 0 To 49
                ScheduleData.ClassRows(oakno_).Sunday(k) = False
            Next
            Counter5 = 0
            ChainLength = 0
            Counter11 = 0
            Counter10 = 0

            GoTo çıkış
        End If

        ' zz takes a copy of the winning candidate; IsSelected is cleared for the ordering pass below.
        For k = 0 To 3
            If sayax <> -1 Then
                zz.Days(k).IsHidden = yz(sayax).Weeks(k).IsHidden
                zz.Days(k).Kind = yz(sayax).Weeks(k).Kind
                zz.Days(k).StartColumn = yz(sayax).Weeks(k).StartColumn
                zz.Days(k).Level = yz(sayax).Weeks(k).Level
                zz.Days(k).IsLocked = yz(sayax).Weeks(k).IsLocked
                zz.Days(k).Title = yz(sayax).Weeks(k).Title
                zz.Days(k).Span = yz(sayax).Weeks(k).Span
                zz.Days(k).StartRow = yz(sayax).Weeks(k).StartRow
                zz.Days(k).Id = yz(sayax).Weeks(k).Id
                zz.Days(k).IsSelected = False
                ' zz.Level takes the winner's count of displaced lessons, and zz.Count already
                ' holds the start hour set during the scan.
                zz.Level = yz(sayax).Level
            End If
        Next

        ' These dialogs appear only in step mode. A Yes answer (6) calls ShowFixedWarning.
        If ShowStepDialogs Then cevapA = CShort(MsgBox(sube_ & "   " & sayax & "   yerine yerleşecek...", MsgBoxStyle.YesNoCancel))
        If cevapA = 6 Then ShowFixedWarning()
        If ShowStepDialogs Then cevapB = CShort(MsgBox("yerinden olanların sayısı." & yerinden, MsgBoxStyle.YesNoCancel))
        If cevapB = 6 Then ShowFixedWarning()

        ' Every occupied slot is cleared before AppState writes the block at zz.Count and zz.Count
        ' + 1. A single is reset at Span. A double is reset at Span and at Span + 1. The last
        ' Boolean argument is True only on the final ResetSlot call for each lesson.
        For r = 0 To 3
            If zz.Days(r).IsHidden Then
                If IsTraceLogEnabled Then
                    LogLine = "Atom=" & oakno_ & " Yerinden_Olanları_İptal_Et " & Str(eleman_) & " " & Str(ChainLength) & " " & ScheduleData.Teachers(ScheduleData.Assignments(zz.Days(r).StartColumn).Hours).Subject & " " & ScheduleData.Branches(zz.Days(r).StartRow).Title & "_şubesi " & zz.Days(r).Span & "_sırası  Case=" & zz.Days(r).Kind
                    WriteLine(1, TAB(), LogLine)
                End If
                ' The removed lesson's atom is marked Sunday at its old start hour, so when this
                ' method handles that atom its scan skips that hour.
                ScheduleData.ClassRows(zz.Days(r).Level).Sunday(zz.Days(r).Span) = True

                If ShowStepDialogs Then cevapE = CShort(MsgBox("forever=" & ChainLength & "   " & ScheduleData.Branches(zz.Days(r).StartRow).Title & " şubesi " & zz.Days(r).Span & " yerine " & ScheduleData.Assignments(zz.Days(r).StartColumn).Room & "  " & ScheduleData.Teachers(ScheduleData.Assignments(zz.Days(r).StartColumn).Hours).Subject & " yerinden olacak... Case====" & zz.Days(r).Kind & "Atom=" & zz.Days(r).Level, MsgBoxStyle.YesNoCancel))
                If cevapE = 6 Then ShowFixedWarning()
                If zz.Days(r).Kind = 1 Then
                    ResetSlot(zz.Days(r).Span, zz.Days(r).StartRow, zz.Days(r).StartColumn, "iptal_et_case2_senaryo122_bbb_" & Str(sayi_), True)
                    If ShowStepDialogs Then
                        ScheduleData.RenderGrid(1, "belekli")
                    End If
                End If
                If zz.Days(r).Kind = 2 Then
                    ResetSlot(zz.Days(r).Span, zz.Days(r).StartRow, zz.Days(r).StartColumn, "iptal_et_case2_senaryo122_ccc_" & Str(sayi_) & "no :" & zz.Days(r).Span, False)
                    ResetSlot(zz.Days(r).Span + 1, zz.Days(r).StartRow, zz.Days(r).StartColumn, "iptal_et_case2_senaryo122_ddd_" & Str(sayi_) & "no :" & zz.Days(r).Span, True)
                End If
            End If
        Next
        If ShowStepDialogs Then yanit = CStr(MsgBox("Yerinden olanlar tamammmmm...", MsgBoxStyle.YesNoCancel))
        If cevapC = 6 Then ShowFixedWarning()
        If ShowStepDialogs Then yanit = CStr(MsgBox("forever=" & ChainLength & "   " & ScheduleData.Branches(sube_).Title & " şubesi " & ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Subject & "  " & ScheduleData.Assignments(ogretmen_).Room, MsgBoxStyle.YesNoCancel))
        If cevapD = 6 Then ShowFixedWarning()

        ' The block is written one hour at a time. Only the call for the start hour passes True,
        ' and each call passes the branch's Locks value for its hour as a string. Re-placement
        ' comes after this, so the displaced lessons are placed with the new block already
        ' written.
        AppState(zz.Count, sube_, ogretmen_, 2, True, CStr(ScheduleData.Branches(sube_).Locks(zz.Count)), "case2_senaryo122_eee_" & Str(sayi_), oakno_)
        AppState(zz.Count + 1, sube_, ogretmen_, 2, False, CStr(ScheduleData.Branches(sube_).Locks(zz.Count + 1)), "case2_senaryo122_fff_" & Str(sayi_), oakno_)

        If IsTraceLogEnabled Then
            LogLine = "Atom=" & oakno_ & " Yerleştirilmeye_Çalışılanı_Yerleştir " & Str(eleman_) & " " & Str(ChainLength) & " " & ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Subject & " " & ScheduleData.Branches(sube_).Title & "_şubesi " & sayax & "_sırası  Case=2"

            WriteLine(1, TAB(), LogLine)
        End If
        ' Counter5 falls by one for each call that gets this far. The abandon and no-candidate
        ' paths set it to 0.
        Counter5 = Counter5 - 1

        If ShowStepDialogs Then yanit = CStr(MsgBox("forever=" & ChainLength & "   " & ScheduleData.Branches(sube_).Title & " şubesi " & ScheduleData.Assignments(ogretmen_).Room & "  " & ScheduleData.Teachers(ScheduleData.Assignments(ogretmen_).Hours).Subject & " yerleştirilemedi. Case====222atom= " & oakno_, MsgBoxStyle.YesNoCancel))
        ' Orders the filled slots by score, highest first. Each pass takes the unselected filled
        ' slot with the largest Id, and the >= test lets a later slot win a tie. With fewer than
        ' four filled slots, the extra passes find nothing and repeat the previous index. Example:
        ' Id −50 in slot 0 and −20 in slot 2 give yy = 2, 0, 0, 0.
        For k = 0 To 3
            ortayavurulancaenozmindeger = -3200000
            For j = 0 To 3
                If zz.Days(j).IsSelected = False Then
                    If zz.Days(j).IsHidden Then
                        If zz.Days(j).Id >= ortayavurulancaenozmindeger Then
                            ortayavurulancaenozmindeger = zz.Days(j).Id
                            tmp_gelden_tekrar_yerinden_oacak = j
                        End If
                    End If
                End If
            Next
            yy(k).Value = tmp_gelden_tekrar_yerinden_oacak
            yy(k).IsMarked = True
            zz.Days(tmp_gelden_tekrar_yerinden_oacak).IsSelected = True
        Next
        ' Every flag starts True, so empty slots and repeated order entries count as placed.
        al(0) = True
        al(1) = True
        al(2) = True
        al(3) = True
        ' Walks the order in yy. The test against yy(say − 1) skips the repeats left by the
        ' ordering pass, so each filled slot is re-placed once, highest score first.
        For say = 0 To 3
            For r = 0 To 3
                If yy(say).Value = r AndAlso (say = 0 OrElse yy(say - 1).Value <> r) Then
                    al(r) = True
                    ' Reads the slot from yz(sayax), which holds the same values that zz copied.
                    ' Doubles go to ResolveCaseTwo and singles to TryPlaceLesson, each with
                    ' sonyer_ passed on. Argument order differs: ResolveCaseTwo takes branch then
                    ' assignment, while TryPlaceLesson takes assignment then branch, with the
                    ' Level value third in both.
                    If yz(sayax).Weeks(r).IsHidden Then
                        If yz(sayax).Weeks(r).Kind = 2 Then
                            al(r) = ResolveCaseTwo(yz(sayax).Weeks(r).StartRow, yz(sayax).Weeks(r).StartColumn, yz(sayax).Weeks(r).Level, sonyer_)
                            ' A successful re-placement is logged through LogPlacement with the
                            ' branch title, subject, room, 3 and the lesson's old Span and Kind.
                            If al(r) Then LogPlacement(ScheduleData.Branches(yz(sayax).Weeks(r).StartRow).Title, ScheduleData.Teachers(ScheduleData.Assignments(yz(sayax).Weeks(r).StartColumn).Hours).Subject, ScheduleData.Assignments(yz(sayax).Weeks(r).StartColumn).Room, 3, yz(sayax).Weeks(r).Span, yz(sayax).Weeks(r).Kind)
                            If cevapF = 6 Then ShowFixedWarning()
                        End If
                        If yz(sayax).Weeks(r).Kind = 1 Then
                            al(r) = TryPlaceLesson(yz(sayax).Weeks(r).StartColumn, yz(sayax).Weeks(r).StartRow, yz(sayax).Weeks(r).Level, sonyer_)
                            If al(r) Then LogPlacement(ScheduleData.Branches(yz(sayax).Weeks(r).StartRow).Title, ScheduleData.Teachers(ScheduleData.Assignments(yz(sayax).Weeks(r).StartColumn).Hours).Subject, ScheduleData.Assignments(yz(sayax).Weeks(r).StartColumn).Room, 3, yz(sayax).Weeks(r).Span, yz(sayax).Weeks(r).Kind)
                            If cevapG = 6 Then ShowFixedWarning()
                        End If
                        ' The first failed re-placement ends the call with False and clears this
                        ' atom's IsOpen and Sunday.
                        If al(r) = False Then
                            successful = False
                            ScheduleData.ClassRows(oakno_).IsOpen = False
                            For k = 0 To 49
                                ScheduleData.ClassRows(oakno_).Sunday(k) = False
                            Next

                            GoTo çıkış
                        End If
                    End If
                End If
            Next
        Next
        ' On success ChainLength is decremented to undo this call's increment, and the atom's marks
        ' are cleared so the next attempt starts fresh.
        If al(0) Then
            If al(1) Then
                If al(2) Then
                    If al(3) Then
                        successful = True
                        ChainLength = ChainLength - 1
                        ScheduleData.ClassRows(oakno_).IsOpen = False
                        For k = 0 To 49
                            ScheduleData.ClassRows(oakno_).Sunday(k) = False
                        Next

                    Else
                        ' This branch and the others below it return False, reset Counter15 and
                        ' clear this atom's IsOpen and Sunday, as the failure exit inside the loop
                        ' does.
                        successful = False
                        Counter15 = 0
                        ScheduleData.ClassRows(oakno_).IsOpen = False
                        For k = 0 To 49
                            ScheduleData.ClassRows(oakno_).Sunday(k) = False
                        Next

                    End If
                Else
                    successful = False
                    Counter15 = 0
                    ScheduleData.ClassRows(oakno_).IsOpen = False
                    For k = 0 To 49
                        ScheduleData.ClassRows(oakno_).Sunday(k) = False
                    Next

                End If
            Else
                Counter15 = 0
                successful = False
                ScheduleData.ClassRows(oakno_).IsOpen = False
                For k = 0 To 49
                    ScheduleData.ClassRows(oakno_).Sunday(k) = False
                Next

            End If
        Else
            Counter15 = 0
            successful = False
            ScheduleData.ClassRows(oakno_).IsOpen = False
            For k = 0 To 49
                ScheduleData.ClassRows(oakno_).Sunday(k) = False
            Next

        End If

çıkış: Return successful

    End Function
End Class
