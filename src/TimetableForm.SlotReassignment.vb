' Tries to fit a teacher's lesson into a branch by moving another lesson out of the way. For each
' week slot e that passes IsSlotAvailable for the target branch, it scans every branch for an
' unlocked slot at e with key 1 whose assignment has the same Hours as the incoming teacher's. It
' then looks for a slot d where that lesson passes IsSlotAvailable in its own branch and
' CheckTeacherConflict passes for the incoming teacher. On the first match it calls ResetSlot and
' then AppState twice, and returns True; otherwise it returns False.
Partial Class TimetableForm
    Inherits Form

    Function TryReassignSlot(ByVal ogretmen_no As Integer, ByVal sube_no As Integer, ByVal ders_no As Integer) As Boolean

        Dim d, e, f As Integer
        Dim ders_kodu_sube As Integer ' ders kodu ders ismi
        Dim ders_kodu_ogretmen As Integer   ' ders ismi öğretmen ptr değeri
        Dim return_ As Boolean = False


        For e = 0 To ScheduleData.Week.Count - 1
            If IsSlotAvailable(e, e, sube_no, "case1_senaryo1_111", ogretmen_no, "Şubenin bu saati uygun değil.") = True Then
                For f = 0 To ScheduleData.Plan.BranchCount - 1
                    If ScheduleData.Branches(f).Keys(e) = 1 Then ' ******* sınıf dersi geldi *****
                        If ScheduleData.Branches(f).Locks(e) = False Then ' ******* sınıf dersi kilit değil *****
                            If ScheduleData.Assignments(ScheduleData.Branches(f).Weights(e)).Hours = ScheduleData.Assignments(ogretmen_no).Hours Then 'giden dersin branşı, gelen öğretmenin branşı
                                ' These values are read before ResetSlot runs on slot e, so the
                                ' moved lesson can be re-added at d with the same codes.
                                ders_kodu_ogretmen = ScheduleData.Branches(f).Weights(e)
                                ders_kodu_sube = ScheduleData.Branches(f).Steps(e)
                                For d = 0 To ScheduleData.Week.Count - 1 ' sınıfın dersin o saatteki sınıf derslerini kontrol edilecek
                                    If IsSlotAvailable(d, d, f, "case1_senaryo1_222", ders_kodu_ogretmen, "Şubenin bu saati uygun değil.") = True Then
                                        If CheckTeacherConflict(d, d, ogretmen_no, "case1_senaryo1_333", "Öğretmenin bu saati uygun değil.") = True Then
                                            ' Slot e of branch f is reset first, then the moved
                                            ' lesson goes to d, and then the incoming teacher
                                            ' takes slot e in sube_no.
                                            ResetSlot(e, f, ders_kodu_ogretmen, "case1_senaryo1_aaa", True)
                                            AppState(d, f, ders_kodu_ogretmen, 1, True, CStr(ScheduleData.Branches(f).Locks(d)), "case1_senaryo1_bbb", ders_kodu_sube)
                                            AppState(e, sube_no, ogretmen_no, 1, True, CStr(ScheduleData.Branches(sube_no).Locks(e)), "case1_senaryo1_ccc", ders_no)

                                            return_ = True
                                            Return return_
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If
        Next
        Return return_
    End Function

End Class
