' Places a two-hour lesson in a section's weekly grid by moving one-hour lessons or halves of
' double lessons aside, and supplies the slot checks, clearing, counting and conflict report
' around it. Each section in ScheduleData.Branches keeps per-hour arrays: Marks for occupied, Keys
' for block length, Weights for the assignment index (-1 when empty) and BlockStarts for a
' double's opening hour. TryPlaceLessonWithShifts checks every hour it will touch with
' IsSlotAvailable and CheckTeacherConflict first, then clears hours with ResetSlot, then writes
' them with AppState. Day-wide scans treat a day's hours as FindGroupIndex * 10 plus 0 to 9.
Partial Friend Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' Tries to fit assignment altgun as a double at i and i+1 of section subeno, where i holds a
    ''' one-hour lesson A and i+1 is free. A must be moved elsewhere, and four searches, run in
    ''' order for each i, look for room by also shifting one other lesson. The first arrangement
    ''' whose checks all pass is written and the function returns True. fonk_no is passed to
    ''' AppState only for altgun's two hours. Nothing is changed before every check of an
    ''' arrangement has passed.
    ''' </summary>
    Public Function TryPlaceLessonWithShifts(ByVal subeno As Integer, ByVal altgun As Integer, ByVal fonk_no As Integer) As Boolean
        ' Stays False when no i and no search yields an arrangement, and the grid is then left
        ' untouched.
        TryPlaceLessonWithShifts = False
        Dim iki_sonraki_ogretmen_indis, sonraki_ogrt_indis, kontrol_ogretmen As Integer
        ' i is the candidate first hour for altgun, and each hour of the week is tried in turn.
        For iki_sonraki_ogretmen_indis = 0 To ScheduleData.Week.Count - 1
            ' Both hours of the new double must fall in the same day group, so a pair that crosses
            ' from one day to the next is skipped.
            If ScheduleData.FindGroupIndex(iki_sonraki_ogretmen_indis) = ScheduleData.FindGroupIndex(iki_sonraki_ogretmen_indis + 1) Then
                ' Hour i must be occupied; this lesson, A, is the one pushed out to make room.
                If ScheduleData.Branches(subeno).Marks(iki_sonraki_ogretmen_indis) Then
                    ' A must be a one-hour lesson (block length 1), so moving it does not split a
                    ' double.
                    If ScheduleData.Branches(subeno).Keys(iki_sonraki_ogretmen_indis) = 1 Then

                        ' Only i+1 is tested for altgun here, since i is still held by A and is
                        ' cleared later by ResetSlot. With OneCoursePerDay on, this also refuses
                        ' altgun when its course already sits on i's day.
                        If IsSlotAvailable(iki_sonraki_ogretmen_indis + 1, iki_sonraki_ogretmen_indis + 1, subeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_acft", altgun) Then
                            ' A's assignment and Steps value are read now because ResetSlot sets
                            ' Weights and Steps of hour i to -1 before A is written again.
                            sonraki_ogrt_indis = ScheduleData.Branches(subeno).Weights(iki_sonraki_ogretmen_indis)
                            kontrol_ogretmen = ScheduleData.Branches(subeno).Steps(iki_sonraki_ogretmen_indis)
                            ' First search looks for a one-hour lesson at j whose next hour j+1 is
                            ' free. Example: i=3 holds A, 4 is free, j=7 holds B and 8 is free.
                            ' Then altgun gets 3 and 4, A goes to 7 and B to 8. The bound
                            ' Count-2 keeps j+1 inside the grid.
                            For sonraki_sube_indis = 0 To ScheduleData.Week.Count - 2
                                ' j must differ from i, since i is where A comes from.
                                If sonraki_sube_indis <> iki_sonraki_ogretmen_indis Then
                                    ' Hour j must be occupied by a second lesson, B, which gives
                                    ' up j for A.
                                    If ScheduleData.Branches(subeno).Marks(sonraki_sube_indis) Then
                                        ' B must be a one-hour lesson as well, so it can move as a
                                        ' single hour.
                                        If ScheduleData.Branches(subeno).Keys(sonraki_sube_indis) = 1 Then

                                            ' B's assignment and Steps are read before ResetSlot
                                            ' clears hour j.
                                            Dim sonraki_ogretmen As Integer = ScheduleData.Branches(subeno).Weights(sonraki_sube_indis)
                                            Dim kontrol_ogretmen2 As Integer = ScheduleData.Branches(subeno).Steps(sonraki_sube_indis)
                                            ' j+1 must be free and acceptable for B's course.
                                            If IsSlotAvailable(sonraki_sube_indis + 1, sonraki_sube_indis + 1, subeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_dfrt", sonraki_ogretmen) Then
                                                ' A's assignment must be free at j.
                                                If CheckTeacherConflict(sonraki_sube_indis, sonraki_sube_indis, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_tynm") Then 'iki_sonraki_ogretmen_indis da kontrol edildi
                                                    ' altgun's assignment must be free at both i and
                                                    ' i+1.
                                                    If CheckTeacherConflict(iki_sonraki_ogretmen_indis, iki_sonraki_ogretmen_indis + 1, altgun, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_ssch") Then
                                                        ' B's assignment must be free at its new hour j+1.
                                                        If CheckTeacherConflict(sonraki_sube_indis + 1, sonraki_sube_indis + 1, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_rrnm") Then

                                                            'buraya kadar 2 ogr icin kontroller yapildi.
                                                            ' The lessons on the hours written over below are taken off first, so that their
                                                            ' assignments and teachers let those hours go.
                                                            ResetSlot(iki_sonraki_ogretmen_indis, subeno, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_1sa", False)
                                                            ' Hour j+1 needs no reset because IsSlotAvailable
                                                            ' found it empty.
                                                            ResetSlot(sonraki_sube_indis, subeno, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_1sb", False)

                                                            ' ResetSlot has already appended its tag to
                                                            ' Aliases(i), so the text handed to AppState carries
                                                            ' that tag too. The fifth argument is True for the
                                                            ' opening hour i and False for i+1, while the
                                                            ' one-hour placements below all pass True.
                                                            AppState(iki_sonraki_ogretmen_indis, subeno, altgun, 2, True, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_333333333", fonk_no)
                                                            AppState(iki_sonraki_ogretmen_indis + 1, subeno, altgun, 2, False, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis + 1), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_444444444444", fonk_no)
                                                            ' A goes to j with the Steps value read from hour i
                                                            ' before it was cleared.
                                                            AppState(sonraki_sube_indis, subeno, sonraki_ogrt_indis, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_55555555555555", kontrol_ogretmen)
                                                            ' B goes to j+1 with its own Steps value, read from
                                                            ' hour j.
                                                            AppState(sonraki_sube_indis + 1, subeno, sonraki_ogretmen, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis + 1), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_66666666", kontrol_ogretmen2)
                                                            ' The first working arrangement is kept, and the
                                                            ' later searches are not tried.
                                                            TryPlaceLessonWithShifts = True
                                                            Exit Function
                                                        End If

                                                    End If
                                                End If

                                            End If

                                        End If
                                    End If

                                End If
                            Next
                            ' Second search, mirrored: B at j+1 moves back to the free hour j and
                            ' A takes j+1. Example: i=3 holds A, 4 is free, 8 holds B and 7 is
                            ' free, so altgun gets 3 and 4, A goes to 8 and B to 7. The bound
                            ' Count-2 keeps j+1 inside the grid.
                            For sonraki_sube_indis = 0 To ScheduleData.Week.Count - 2
                                ' j is the free hour B moves into, and it must not be i+1, which
                                ' altgun is about to take.
                                If sonraki_sube_indis <> iki_sonraki_ogretmen_indis + 1 Then
                                    ' Hour j+1 must be occupied, by lesson B.
                                    If ScheduleData.Branches(subeno).Marks(sonraki_sube_indis + 1) Then
                                        ' B must be a one-hour lesson.
                                        If ScheduleData.Branches(subeno).Keys(sonraki_sube_indis + 1) = 1 Then

                                            Dim sonraki_ogretmen As Integer = ScheduleData.Branches(subeno).Weights(sonraki_sube_indis + 1)
                                            Dim kontrol_ogretmen2 As Integer = ScheduleData.Branches(subeno).Steps(sonraki_sube_indis + 1)
                                            ' The free hour j must be acceptable for B's course.
                                            If IsSlotAvailable(sonraki_sube_indis, sonraki_sube_indis, subeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_44fg", sonraki_ogretmen) Then
                                                ' A's assignment must be free at j+1, B's old hour.
                                                If CheckTeacherConflict(sonraki_sube_indis + 1, sonraki_sube_indis + 1, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_777777777") Then 'iki_sonraki_ogretmen_indis da kontrol edildi
                                                    If CheckTeacherConflict(iki_sonraki_ogretmen_indis, iki_sonraki_ogretmen_indis + 1, altgun, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_88888888") Then
                                                        ' B's assignment must be free at j.
                                                        If CheckTeacherConflict(sonraki_sube_indis, sonraki_sube_indis, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_rt89") Then

                                                            'buraya kadar 2 ogr icin kontroller yapildi.
                                                            ' The lessons on the hours written over below are taken off first, so that their
                                                            ' assignments and teachers let those hours go.
                                                            ResetSlot(iki_sonraki_ogretmen_indis, subeno, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_2sa", False)
                                                            ' B's old hour j+1 is cleared; j is already empty.
                                                            ResetSlot(sonraki_sube_indis + 1, subeno, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_2sb", False)

                                                            AppState(iki_sonraki_ogretmen_indis, subeno, altgun, 2, True, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_we34", fonk_no)
                                                            AppState(iki_sonraki_ogretmen_indis + 1, subeno, altgun, 2, False, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis + 1), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_dfop", fonk_no)


                                                            ' A takes j+1, the hour B left.
                                                            AppState(sonraki_sube_indis + 1, subeno, sonraki_ogrt_indis, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis + 1), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_27uı", kontrol_ogretmen)
                                                            ' B takes j, the free hour.
                                                            AppState(sonraki_sube_indis, subeno, sonraki_ogretmen, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_bbb67", kontrol_ogretmen2)
                                                            TryPlaceLessonWithShifts = True
                                                            Exit Function
                                                        End If

                                                    End If
                                                End If

                                            End If

                                        End If
                                    End If

                                End If
                            Next

                            'burada 2 sonrakini kontrol ediyoruz.ama sonraki de iki saat coktan kontrol edildi.
                            For sonraki_sube_indis = 0 To ScheduleData.Week.Count - 3
                                ' Third search looks for a slot j where a double lesson starts and a
                                ' free hour j+2. A takes j, the first hour of the double moves to
                                ' j+2, and j+1 is left as it is, so the double then stands at j+1
                                ' and j+2. The free hour j+2 must not be i+1. Example: a double
                                ' stands at 10 and 11 and 12 is free, so A goes to 10 and the
                                ' double to 11 and 12.
                                If sonraki_sube_indis + 2 <> iki_sonraki_ogretmen_indis + 1 Then 'EGER 2Sonraki zaten kontrol edilmis o tanecik ise bu islemi yapma
                                    ' Hour j must be occupied, by the first hour of a double.
                                    If ScheduleData.Branches(subeno).Marks(sonraki_sube_indis) Then
                                        ' Block length 2 together with BlockStarts marks j as the
                                        ' opening hour, so j+1 holds the same double's second
                                        ' hour.
                                        If ScheduleData.Branches(subeno).Keys(sonraki_sube_indis) = 2 And ScheduleData.Branches(subeno).BlockStarts(sonraki_sube_indis) Then

                                            ' The double's assignment and Steps are read from j
                                            ' before ResetSlot clears it.
                                            Dim sonraki_ogretmen As Integer = ScheduleData.Branches(subeno).Weights(sonraki_sube_indis)
                                            Dim kontrol_ogretmen2 As Integer = ScheduleData.Branches(subeno).Steps(sonraki_sube_indis)
                                            ' j+2 must be free and acceptable for the double's
                                            ' course.
                                            If IsSlotAvailable(sonraki_sube_indis + 2, sonraki_sube_indis + 2, subeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_gh77", sonraki_ogretmen) Then
                                                ' A's assignment must be free at j.
                                                If CheckTeacherConflict(sonraki_sube_indis, sonraki_sube_indis, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_ssklş") Then ' ilk iki iki saati kontrol ediyor
                                                    If CheckTeacherConflict(iki_sonraki_ogretmen_indis, iki_sonraki_ogretmen_indis + 1, altgun, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_dfrty") Then
                                                        ' Only j+2 is tested for the double, since j+1
                                                        ' already holds it.
                                                        If CheckTeacherConflict(sonraki_sube_indis + 2, sonraki_sube_indis + 2, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_whkl") Then

                                                            'buraya kadar 2 ogr icin kontroller yapildi.
                                                            ' The lessons on the hours written over below are taken off first, so that their
                                                            ' assignments and teachers let those hours go.
                                                            ResetSlot(iki_sonraki_ogretmen_indis, subeno, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_3sa", False)
                                                            ' Only j is cleared, and j+1 keeps the double's
                                                            ' second hour untouched.
                                                            ResetSlot(sonraki_sube_indis, subeno, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_3sb", False)

                                                            AppState(iki_sonraki_ogretmen_indis, subeno, altgun, 2, True, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_ffvbn", fonk_no)
                                                            AppState(iki_sonraki_ogretmen_indis + 1, subeno, altgun, 2, False, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis + 1), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_16yhn", fonk_no)
                                                            ' A goes to j, the hour the double gave up.
                                                            AppState(sonraki_sube_indis, subeno, sonraki_ogrt_indis, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_17ujm", kontrol_ogretmen)


                                                            ' The double's assignment is written at j+2 as a
                                                            ' one-hour entry, and the lines below tag j+1 and
                                                            ' j+2 as one block.
                                                            AppState(sonraki_sube_indis + 2, subeno, sonraki_ogretmen, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis + 2), _
                                                                     "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_18erty", kontrol_ogretmen2)
                                                            ' The shifted double is tagged as one again: it
                                                            ' starts at j+1 and ends at j+2.
                                                            ScheduleData.Branches(subeno).Keys(sonraki_sube_indis + 2) = 2
                                                            ScheduleData.Branches(subeno).BlockStarts(sonraki_sube_indis + 1) = True
                                                            ScheduleData.Branches(subeno).BlockStarts(sonraki_sube_indis + 2) = False
                                                            ' Slot j+1 keeps its lesson and is flagged
                                                            ' Visible (shifted). The fourth search does not move a
                                                            ' lesson out of a flagged slot.
                                                            ScheduleData.Branches(subeno).Visible(sonraki_sube_indis + 1) = True
                                                            ' Success, and the fourth search is not tried.
                                                            TryPlaceLessonWithShifts = True
                                                            Exit Function
                                                        End If
                                                    End If

                                                End If
                                            End If


                                        End If
                                    End If
                                End If
                            Next

                            'burada 2 arkadan bakiyoruz.ikinci dah 1 kontrolu yapildi zaten bu nedenle bir onu almiyoruz.
                            For sonraki_sube_indis = 0 To ScheduleData.Week.Count - 3
                                ' Fourth search, mirrored: the second hour of a double at j+1 and
                                ' j+2 moves back to the free hour j, so the double then stands at j
                                ' and j+1, and A takes j+2. The free hour j must not be i+1.
                                If sonraki_sube_indis <> iki_sonraki_ogretmen_indis + 1 Then
                                    ' Hour j+2 must be occupied, by the second hour of a double.
                                    If ScheduleData.Branches(subeno).Marks(sonraki_sube_indis + 2) Then
                                        ' A slot flagged Visible is never used as the source
                                        ' here. ResetSlot clears the flag when the slot is
                                        ' emptied.
                                        If Not ScheduleData.Branches(subeno).Visible(sonraki_sube_indis + 2) Then
                                            ' Block length 2 without BlockStarts marks j+2 as a
                                            ' double's second hour, so its first hour sits at j+1.
                                            If ScheduleData.Branches(subeno).Keys(sonraki_sube_indis + 2) = 2 And Not ScheduleData.Branches(subeno).BlockStarts(sonraki_sube_indis + 2) Then

                                                ' The double's assignment and Steps are read from
                                                ' j+2 before ResetSlot clears it.
                                                Dim sonraki_ogretmen As Integer = ScheduleData.Branches(subeno).Weights(sonraki_sube_indis + 2)
                                                Dim kontrol_ogretmen2 As Integer = ScheduleData.Branches(subeno).Steps(sonraki_sube_indis + 2)
                                                ' The free hour j must be acceptable for the
                                                ' double's course.
                                                If IsSlotAvailable(sonraki_sube_indis, sonraki_sube_indis, subeno, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_55bb", sonraki_ogretmen) Then
                                                    ' A's assignment must be free at j+2.
                                                    If CheckTeacherConflict(sonraki_sube_indis + 2, sonraki_sube_indis + 2, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_19www") Then ' ilk iki iki saati kontrol ediyor
                                                        If CheckTeacherConflict(iki_sonraki_ogretmen_indis, iki_sonraki_ogretmen_indis + 1, altgun, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_20") Then
                                                            ' The double's assignment must be free at j.
                                                            If CheckTeacherConflict(sonraki_sube_indis, sonraki_sube_indis, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_14fgh") Then

                                                                'buraya kadar 2 ogr icin kontroller yapildi.
                                                                ' The lessons on the hours written over below are taken off first, so that their
                                                                ' assignments and teachers let those hours go.
                                                                ResetSlot(iki_sonraki_ogretmen_indis, subeno, sonraki_ogrt_indis, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_4sa", False)
                                                                ' Only j+2 is cleared, and j+1 keeps the double's
                                                                ' first hour.
                                                                ResetSlot(sonraki_sube_indis + 2, subeno, sonraki_ogretmen, "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_4sb", False)

                                                                AppState(iki_sonraki_ogretmen_indis, subeno, altgun, 2, True, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis), _
                                                                         "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_21zas", fonk_no)
                                                                AppState(iki_sonraki_ogretmen_indis + 1, subeno, altgun, 2, False, ScheduleData.Branches(subeno).Aliases(iki_sonraki_ogretmen_indis + 1), _
                                                                         "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_22efgh", fonk_no)


                                                                ' A takes j+2, the hour the double gave up.
                                                                AppState(sonraki_sube_indis + 2, subeno, sonraki_ogrt_indis, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis + 2), _
                                                                         "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_23jkd", kontrol_ogretmen)
                                                                ' The double's assignment is written at j, just
                                                                ' before the hour it already holds at j+1.
                                                                AppState(sonraki_sube_indis, subeno, sonraki_ogretmen, 1, True, ScheduleData.Branches(subeno).Aliases(sonraki_sube_indis), _
                                                                         "tek_bosun_yanındaki_doluyu_kaldır_çift_boş_yap_kaldırdığını_bosa_aktar_gerekirse_kaydır_24whk", kontrol_ogretmen2)
                                                                ' The shifted double is tagged as one again: it
                                                                ' starts at j and ends at j+1.
                                                                ScheduleData.Branches(subeno).Keys(sonraki_sube_indis) = 2
                                                                ScheduleData.Branches(subeno).BlockStarts(sonraki_sube_indis) = True
                                                                ScheduleData.Branches(subeno).BlockStarts(sonraki_sube_indis + 1) = False
                                                                ' Slot j is flagged Visible (shifted), as j+1 is in
                                                                ' the third search.
                                                                ScheduleData.Branches(subeno).Visible(sonraki_sube_indis) = True
                                                                TryPlaceLessonWithShifts = True
                                                                Exit Function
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
    End Function

    ''' <summary>
    ''' For each course and each section whose Kind minus Plan.Version falls in 5 to 8, counts the
    ''' hours of that course in the section and compares the count with Starts at that value. It
    ''' returns False if any count is higher, but it does not stop. Every excess is still reported,
    ''' so several message boxes can appear in one call. bop and sube_indis feed only the message
    ''' text.
    ''' </summary>
    Public Function ValidateLessonCounts(ByVal bop As String, ByVal sube_indis As Integer, ByVal subeno As Integer, ByVal izin As Integer, ByVal asillastırma_toplam As Integer) As Boolean
        ValidateLessonCounts = True
        Dim ogr_i, saat As Integer
        Dim ogrt_no As Short

        ' Each course is checked against every section.
        For ogr_i = 0 To ScheduleData.Plan.CourseCount - 1
            ' saat takes 5, 6, 7 and 8; the Do ... Loop While form tests after the body, so 5 is
            ' always checked.
            saat = 5
            Do
                ' A section takes part only in the pass whose saat equals its Kind minus Version.
                ' Sections whose value lies outside 5 to 8 are never compared, unless CByte throws
                ' first.
                For ogrt_no = 0 To ScheduleData.Plan.BranchCount - 1
                    ' CByte throws OverflowException when Grade - Version is below 0 or above
                    ' 255. Example: Grade 7 with Version 2 gives 5, which matches in the first
                    ' pass.
                    If CByte(ScheduleData.Branches(ogrt_no).Kind - ScheduleData.Plan.Version) = saat Then
                        ' Starts is indexed by the same value 5 to 8 and acts as the upper limit.
                        ' Example: with Starts(6) = 3 and four matching hours in a section of
                        ' value 6, 4 > 3, so the limit is reported.
                        If CountMatchingSlots(ogrt_no, ScheduleData.Courses(ogr_i).Subject) > ScheduleData.Courses(ogr_i).Starts(saat) Then
                            ValidateLessonCounts = False
                            ' The grid is redrawn before the message box, so it shows the state
                            ' being reported.
                            ScheduleData.RenderGrid(2, "ytrnhlk")  'fn ===22
                            MsgBox("boşlukları_doldur_case1 fazlalık   " & ScheduleData.Branches(ogrt_no).Title & " " & ScheduleData.Courses(ogr_i).Subject & bop & "  " & ScheduleData.Branches(sube_indis).Title & "  " & bop)
                            ' Nothing in this method clears LessonLimitExceeded, so it stays True after the
                            ' first exceeded limit.
                            LessonLimitExceeded = True
                        End If
                    End If
                Next
                saat += 1
            Loop While saat <= 8
        Next
    End Function

    ''' <summary>
    ''' Counts the hours of section sube_no whose Names entry, read as a number, equals ogr_no, and
    ''' returns 0 when none match. CDbl throws InvalidCastException on text that is not a number, so
    ''' every Names entry of the section must hold numeric text when this runs. The tally is a
    ''' Short, which bounds it at 32767.
    ''' </summary>
    Public Function CountMatchingSlots(ByVal sube_no As Integer, ByVal ogr_no As Integer) As Integer
        Dim i As Integer
        Dim ort As Short = 0
        For i = 0 To ScheduleData.Week.Count - 1
            If CDbl(ScheduleData.Branches(sube_no).Names(i)) = ogr_no Then
                ort += 1
            End If
        Next
        CountMatchingSlots = ort
    End Function

    ''' <summary>
    ''' Clears hour saat of section sube_no. When ogrt_no is an assignment index, it also releases
    ''' that hour from the assignment and from the assignment's teacher. Span drops by one per call,
    ''' so it must be called once for each hour the assignment held. eyleme_gore is kept as a trail
    ''' of the action. When the last argument is True, CheckNextSlotFree runs afterwards.
    ''' </summary>
    Public Sub ResetSlot(ByVal saat As Integer, ByVal sube_no As Integer, ByVal ogrt_no As Integer, ByVal eyleme_gore As String, silerken_sube_max_sifirla_ogr_max_sifirla As Boolean)

        ' -1 means the hour has no assignment, and then only the section's own arrays are cleared.
        If ogrt_no <> -1 Then
            ScheduleData.Assignments(ogrt_no).Locks(saat) = False
            ScheduleData.Assignments(ogrt_no).Sizes(saat) = -1
            ' Span counts the hours the assignment holds, so it decreases by one for this hour.
            ScheduleData.Assignments(ogrt_no).Span -= 1

            ' The teacher's index is stored in the assignment's Hours field, and that teacher's
            ' hour is freed as well.
            ScheduleData.Teachers(ScheduleData.Assignments(ogrt_no).Hours).Marks(saat) = False
            ScheduleData.Teachers(ScheduleData.Assignments(ogrt_no).Hours).Counts(saat) = -1

        End If

        ' Marks False makes the hour pass the occupied test in IsSlotAvailable again.
        ScheduleData.Branches(sube_no).Marks(saat) = False
        ScheduleData.Branches(sube_no).Offsets(saat) = -1 'BU ÇOK ÖNEMLİ
        ' The fourth search in TryPlaceLessonWithShifts refuses slots flagged Visible, so a
        ' stale flag left on an emptied slot would block it.
        ScheduleData.Branches(sube_no).Visible(saat) = False 'BU DA ÖNEMLİ


        ' Keys 0 marks no block. Weights -1 is the empty value that FindScheduleConflicts skips.
        ScheduleData.Branches(sube_no).Keys(saat) = 0
        ScheduleData.Branches(sube_no).Counts(saat) = -1
        ScheduleData.Branches(sube_no).Weights(saat) = -1
        ScheduleData.Branches(sube_no).Names(saat) = ""
        ScheduleData.Branches(sube_no).Codes(saat) = ""
        ScheduleData.Branches(sube_no).Texts(saat) = ""
        ScheduleData.Branches(sube_no).Labels(saat) = ""

        ' Aliases is appended to, not replaced, so repeated clears build up a history;
        ' TryPlaceLessonWithShifts passes this grown text on to AppState. Tags keeps only the
        ' latest action.
        ScheduleData.Branches(sube_no).Aliases(saat) = ScheduleData.Branches(sube_no).Aliases(saat) & "  " & eyleme_gore
        ScheduleData.Branches(sube_no).Tags(saat) = eyleme_gore
        ScheduleData.Branches(sube_no).Offsets(saat) = -1
        ScheduleData.Branches(sube_no).Steps(saat) = -1
        ' Every call in TryPlaceLessonWithShifts passes False, so CheckNextSlotFree is not run
        ' during those shifts.
        If silerken_sube_max_sifirla_ogr_max_sifirla = True Then
            CheckNextSlotFree(sube_no, saat, eyleme_gore)
        End If

    End Sub
    ''' <summary>
    ''' Tells whether hours baslangic_saati to bitis_saati of section sube_no can take the course of
    ''' Assignments(bunu_al). On failure, neden_musait_degil gets the reason from the first failed
    ''' check. On success, it is left unchanged.
    ''' </summary>
    Public Function IsSlotAvailable(ByVal baslangic_saati As Integer, ByVal bitis_saati As Integer, ByVal sube_no As Integer, ByVal fn_no As String, ByVal bunu_al As Integer, Optional ByRef neden_musait_degil As String = "Şubenin bu saati uygun değil.") As Boolean
        ' Starts True and becomes False at the first failing check.
        IsSlotAvailable = True
        Dim x As Integer
        ' With OneCoursePerDay set, a course may appear only once a day. A day's slots are taken as
        ' FindGroupIndex * 10 + 0..9, so if baslangic_saati maps to day 2, slots 20 to 29 are
        ' searched. Only the starting hour's day is searched.
        If OneCoursePerDay Then
            For x = 0 To 9
                ' The day scan covers the very hours being tested, so a same-course lesson already
                ' at baslangic_saati also refuses the slot.
                If ScheduleData.Branches(sube_no).Names(ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x) = ScheduleData.Courses(ScheduleData.Assignments(bunu_al).Row).Subject Then
                    IsSlotAvailable = False
                    neden_musait_degil = ScheduleData.Week.Names(ScheduleData.FindGroupIndex(baslangic_saati)) & " günü " & ScheduleData.Courses(ScheduleData.Assignments(bunu_al).Row).Subject & " dersi zaten mevcut!"
                    Exit Function
                End If
            Next
        End If
        Dim saat As Integer
        ' The range is inclusive. For each hour the checks run in the order occupied, preassigned,
        ' not open, and the first failure sets the reason. When bitis_saati is below
        ' baslangic_saati, no hour is tested.
        For saat = baslangic_saati To bitis_saati
            If ScheduleData.Branches(sube_no).Marks(saat) = True Then
                IsSlotAvailable = False
                neden_musait_degil = "Bu saat dolu!"
                Exit Function
            End If
            If ScheduleData.Branches(sube_no).Locks(saat) Then
                IsSlotAvailable = False
                neden_musait_degil = "Bu saat program başlamadan atanmış!"
                Exit Function
            End If
            If Not ScheduleData.Branches(sube_no).Active(saat) Then
                IsSlotAvailable = False
                neden_musait_degil = "Şubenin bu saati açık değil!"
                Exit Function
            End If
        Next

        ' With KeepBlocksWithinDay set, a range that spans two day groups is refused. This is checked only
        ' after the hour-by-hour tests pass.
        If KeepBlocksWithinDay = True Then
            Dim ilkgun As Short = ScheduleData.FindGroupIndex(baslangic_saati)
            Dim sonsaatgun As Short = ScheduleData.FindGroupIndex(bitis_saati)
            If ilkgun <> sonsaatgun Then
                IsSlotAvailable = False
                neden_musait_degil = "Atamak istediğiniz dersin ikinci saati " & ScheduleData.Week.Names(ScheduleData.FindGroupIndex(bitis_saati)) & " gününe sarkmaktadır."
                Exit Function
            End If

        End If

    End Function

    ''' <summary>
    ''' Serves the same role as IsSlotAvailable but does not test Marks. It always scans the start
    ''' hour's day for the same course, whatever OneCoursePerDay is. hangi_iki_saat_atanacak (1 or 2
    ''' hours) picks which same-course neighbours are excused. The first same-course hour found in
    ''' the day decides. When it is excused, or when none is found, the Locks, Active and day-group
    ''' checks follow.
    ''' </summary>
    Public Function CanAssignLesson(ByVal baslangic_saati As Integer, ByVal bitis_saati As Integer, ByVal sube_no As Integer, ByVal hangi_iki_saat_atanacak As Short, ByVal fn_no As String, ByVal bunu_al As Integer, Optional ByRef neden_musait_degil As String = "Neden müsait değil belli değil.") As Boolean
        ' Starts True, so a day with no same-course hour goes straight on to the hour checks.
        CanAssignLesson = True
        Dim x As Integer
        Dim eklenen_eylem As String


        ' x walks the ten hours of the start hour's day, from earliest to latest.
        For x = 0 To 9
            eklenen_eylem = ScheduleData.Branches(sube_no).Names(ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x)

            ' Only the course is compared, not the assignment or teacher, so any lesson of the
            ' same subject counts.
            If ScheduleData.Branches(sube_no).Names(ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x) = ScheduleData.Courses(ScheduleData.Assignments(bunu_al).Row).Subject Then
                CanAssignLesson = False
                ' The reason is written before the exceptions are tried, so it can still hold this
                ' text when the method goes on to return True.
                neden_musait_degil = ScheduleData.Week.Names(ScheduleData.FindGroupIndex(baslangic_saati)) & " günü " & ScheduleData.Courses(ScheduleData.Assignments(bunu_al).Row).Subject & " dersi zaten mevcut!"
                ' One-hour assignment: a block-length-2 match is accepted at baslangic_saati - 1
                ' or at baslangic_saati, or anywhere when OneCoursePerDay is off.
                If hangi_iki_saat_atanacak = 1 Then 'eger icinde bu eylem olan bir saat bulunursa izin ver kontrollere o zaman istek al kontrolel goz ardi et.
                    If ScheduleData.Branches(sube_no).Keys(ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x) = 2 Then
                        ' Example: a one-hour assignment at 23 with a same-course double found at
                        ' 22 is excused, and the scan jumps to the hour checks.
                        If ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x = baslangic_saati - 1 Then
                            CanAssignLesson = True 'kopyalama yaparken
                            GoTo further
                        End If
                        If ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x = baslangic_saati Then
                            CanAssignLesson = True
                            GoTo further
                        End If
                        If OneCoursePerDay = False Then
                            CanAssignLesson = True
                            GoTo further  'normal sutun ve zincir atamada
                        End If
                    End If
                    ' A same-day one-hour match is accepted anywhere except at baslangic_saati
                    ' itself, and this does not depend on OneCoursePerDay.
                    If ScheduleData.Branches(sube_no).Keys(ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x) = 1 Then

                        CanAssignLesson = True
                        ' A same-course one-hour lesson at the very hour being assigned is refused
                        ' at once, and the Locks and Active checks are skipped.
                        If ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x = baslangic_saati Then
                            CanAssignLesson = False
                            Exit Function
                        Else
                            GoTo further

                        End If
                    End If
                End If
                ' Two-hour assignment: a block-length-2 match is accepted at baslangic_saati - 1
                ' or + 1, and a one-hour match at baslangic_saati or + 1. Either is accepted
                ' anywhere when OneCoursePerDay is off.
                If hangi_iki_saat_atanacak = 2 Then 'eger icinde bu eylem olan bir saat bulunursa izin ver kontrollere o zaman istek al kontrolel goz ardi et.
                    ' Example: a two-hour assignment starting at 14 is excused for a same-course
                    ' double found at 13 or 15.
                    If ScheduleData.Branches(sube_no).Keys(ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x) = 2 Then
                        If ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x = baslangic_saati - 1 Then
                            CanAssignLesson = True 'kopyalama yaparken
                            GoTo further
                        End If
                        If ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x = baslangic_saati + 1 Then
                            CanAssignLesson = True
                            GoTo further
                        End If
                    End If
                    ' Example: a two-hour assignment starting at 14 is excused for a same-course
                    ' one-hour lesson found at 14 or 15.
                    If ScheduleData.Branches(sube_no).Keys(ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x) = 1 Then

                        If ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x = baslangic_saati Then
                            CanAssignLesson = True
                            GoTo further
                        End If
                        If ScheduleData.FindGroupIndex(baslangic_saati) * 10 + x = baslangic_saati + 1 Then
                            CanAssignLesson = True
                            GoTo further
                        End If
                        If OneCoursePerDay = False Then
                            CanAssignLesson = True
                            GoTo further
                        End If
                    End If
                End If
                ' Reached when the match is not excused, including any hangi value other than 1 or
                ' 2, or a block length other than 1 or 2. It returns False with the day message.
                Exit Function
            End If

        Next

' Reached either after a day with no same-course hour or by GoTo from an excused match. In the
' GoTo case, any later same-course hour of the day is not scanned.
further:
        ' The checks run hour by hour: preassigned first, then not open, and the first failure
        ' sets the reason.
        For saat = baslangic_saati To bitis_saati
            If ScheduleData.Branches(sube_no).Locks(saat) Then
                CanAssignLesson = False
                neden_musait_degil = "Bu saat program başlamadan atanmış!"
                Exit Function
            End If
            If Not ScheduleData.Branches(sube_no).Active(saat) Then
                CanAssignLesson = False
                neden_musait_degil = "Şubenin bu saati açık değil!"
                Exit Function
            End If
        Next

        ' With KeepBlocksWithinDay set, a range that spans two day groups is refused, as in
        ' IsSlotAvailable.
        If KeepBlocksWithinDay = True Then
            Dim ilkgun As Short = ScheduleData.FindGroupIndex(baslangic_saati)
            Dim sonsaatgun As Short = ScheduleData.FindGroupIndex(bitis_saati)
            If ilkgun <> sonsaatgun Then
                CanAssignLesson = False
                neden_musait_degil = "Atamak istediğiniz dersin ikinci saati " & ScheduleData.Week.Names(ScheduleData.FindGroupIndex(bitis_saati)) & " gününe sarkmaktadır."
                Exit Function
            End If

        End If

    End Function


    ''' <summary>
    ''' Returns False as soon as any hour from baslangic_saati to bitis_saati is locked for
    ''' assignment ogretmen_no, and True otherwise. An empty range returns True. ResetSlot clears
    ''' the same Locks entry when it frees an hour.
    ''' </summary>
    Public Function IsRangeFree(ByVal baslangic_saati As Integer, ByVal bitis_saati As Integer, ByVal ogretmen_no As Integer) As Boolean
        IsRangeFree = True
        Dim saat As Integer
        For saat = baslangic_saati To bitis_saati
            ' Exit For leaves the loop with the result already False, so the later hours are not
            ' examined.
            If ScheduleData.Assignments(ogretmen_no).Locks(saat) Then
                IsRangeFree = False
                Exit For
            End If

        Next
    End Function


    ''' <summary>
    ''' Compares every pair of sections hour by hour, and reports and returns True at the first hour
    ''' where two sections hold the same assignment index. Each pair is visited in both orders, but
    ''' the first hit ends the search, so at most one message is shown. It returns False when no
    ''' hour is shared.
    ''' </summary>
    Public Function FindScheduleConflicts() As Boolean

        FindScheduleConflicts = False
        Dim sube_i, saat, j As Integer
        For sube_i = 0 To ScheduleData.Plan.BranchCount - 1
            For saat = 0 To ScheduleData.Week.Count - 1  'bu saat
                ' Empty hours (-1) are skipped, so two free hours never count as a clash.
                If ScheduleData.Branches(sube_i).Weights(saat) <> -1 Then
                    For j = 0 To ScheduleData.Plan.BranchCount - 1
                        If sube_i <> j Then
                            ' Example: Weights(12) = 7 in sections 0 and 3 means assignment 7 is
                            ' placed twice at hour 12, and that is reported.
                            If ScheduleData.Branches(sube_i).Weights(saat) = ScheduleData.Branches(j).Weights(saat) Then
                                FindScheduleConflicts = True
                                ' The hour appears in the message as its grid index, not as a day
                                ' and period.
                                MsgBox(ScheduleData.Branches(sube_i).Title & " şuesinin " & saat & ". dersi ile " & ScheduleData.Branches(j).Title & " şubesinin " & saat & ". dersi çakışıyor")
                                Exit Function
                            End If
                        End If
                    Next
                End If
            Next
        Next
    End Function
End Class
