' Tries to fit lesson assignment path into section sube by moving lessons that already hold the
' hours it needs, and also fills the timetable grid and handles key presses on it. Each relocation
' routine reads and writes the shared ScheduleData arrays and tests candidate hours with
' CheckTeacherConflict, IsSlotAvailable or CanAssignLesson. It then clears cells with ResetSlot
' before rewriting them through AppState or direct writes, and stops at the first move that
' passes. The Yes/No prompts in two of these routines share the form flag HideRelocationPrompts,
' so a single Yes silences every later prompt.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks WMI on the local machine, named "." in the moniker, for every Win32_Processor instance
    ''' and joins their ProcessorId values into one string separated by ", ".
    ''' </summary>
    Private Function GetProcessorIds() As String
        'Bilgisayardaki işlemcilerin listesini almak için kullanılır
        Dim strComputer As String = "."
        Dim WMIService As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        'Win32_Processor sınıfına ait örneği yaratıyoruz.
        Dim SORGULAMA As Object = WMIService.ExecQuery("Select * from Win32_Processor")
        Dim itembul As Object
        Dim strProcessors As String = ""
        For Each itembul In SORGULAMA
            ' Each value is appended with a leading separator. For two processors A and B the
            ' string is built as ", A, B", and the first two characters are cut off afterwards.
            strProcessors = strProcessors + ", " & itembul.ProcessorId
        Next itembul

        ' With no processor instances nothing was appended, so the guard leaves the result as an
        ' empty string instead of calling Substring on it.
        If strProcessors.Length > 0 Then
            strProcessors = strProcessors.Substring(2)
        End If
        GetProcessorIds = strProcessors

    End Function

    Public Sub CountToFive()
        Dim A As Short

        For A = 0 To 5

        Next A
    End Sub

    ''' <summary>
    ''' Counts how many of the first BranchCount entries of PazarOgt are True for this class. The result
    ''' is 0 when none are.
    ''' </summary>
    Public Function CountAvailableHours(ByVal Sinif As Integer) As Integer
        Dim Adet As Integer
        Dim I As Short

        Adet = 0
        ' The bound comes from Plan.BranchCount, not from the length of Hides, so Hides must hold
        ' at least BranchCount entries for assignment Sinif.
        For I = 0 To ScheduleData.Plan.BranchCount - 1
            If ScheduleData.Assignments(Sinif).Hides(I) Then
                Adet = Adet + 1
            End If
        Next I
        CountAvailableHours = Adet
    End Function

    ''' <summary>
    ''' Looks in section sube for an unlocked two-hour block whose assignment uses a different
    ''' Teachers entry than path. It moves that block to another hour pair and puts path into the
    ''' hours it left. Returns -1 after the first move that passes every check, and 0 if none does.
    ''' </summary>
    Public Function TryRelocateSectionCase2(ByVal sube As Integer, ByVal path As Integer, ByVal degerliyer As Integer) As Integer

        Dim orun As Integer
        Dim indexbergec, retvalue As Integer
        Dim ogts As String
        Dim szzz As Integer
        Dim Cvp As Short
        TryRelocateSectionCase2 = 0

        For szzz = 0 To ScheduleData.Week.Count - 1
            If ScheduleData.Branches(sube).Keys(szzz) = 2 Then
                If ScheduleData.Branches(sube).BlockStarts(szzz) = True Then
                    If Not (ScheduleData.Branches(sube).Locks(szzz) = True) Then
                        If Not ((ScheduleData.Branches(sube).Locks(szzz + 1) = True)) Then
                            If Not (ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(szzz)).Hours = ScheduleData.Assignments(path).Hours) Then
                                ' The block's assignment index and Offsets value are kept here
                                ' because the Branches cells at szzz are cleared before the block
                                ' is written to its new hours.
                                indexbergec = ScheduleData.Branches(sube).Weights(szzz)
                                Cvp = ScheduleData.Branches(sube).Offsets(szzz)
                                ' orun stops at Count - 2 so that orun + 1, the second hour
                                ' of the two-hour block, is still a valid hour index.
                                For orun = 0 To ScheduleData.Week.Count - 2
                                    ' Prompts appear only while HideRelocationPrompts is False.
                                    ' The flag belongs to the form, so a Yes here also silences
                                    ' the prompts of TryPlaceSectionCase1.
                                    If Not HideRelocationPrompts Then
                                        retvalue = MsgBox("  case 2  " & ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(szzz)).Hours).Subject & "  " & orun & "  saati boş", MsgBoxStyle.YesNo)
                                    End If
                                    ' 6 is the Yes answer of a YesNo message box. If the prompt
                                    ' was skipped, retvalue keeps its last value. After a Yes it
                                    ' therefore stays 6, which matches HideRelocationPrompts already being True.
                                    If retvalue = 6 Then
                                        HideRelocationPrompts = True
                                    End If

                                    ' The move goes ahead only when all four checks return True.
                                    ' They cover the block's teacher at orun and orun + 1, path's
                                    ' teacher at szzz and szzz + 1, and the section's cells for
                                    ' each lesson at its new pair. The string arguments are a
                                    ' call-site tag and a message passed to the checks.
                                    If CheckTeacherConflict(orun, orun + 1, indexbergec, "şubenin_baska_yerine_yerlestirilebildimi_case2_kdsa", "Öğretmenin bu saati uygun değil.") Then
                                        If CheckTeacherConflict(szzz, szzz + 1, path, "şubenin_baska_yerine_yerlestirilebildimi_case2_kkkkkkkk", "Öğretmenin bu saati uygun değil.") Then
                                            ogts = ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject
                                            If IsSlotAvailable(orun, orun + 1, sube, "şubenin_baska_yerine_yerlestirilebildimi_case2_tyzse", indexbergec, "Şubenin bu saati uygun değil.") Then
                                                If IsSlotAvailable(szzz, szzz + 1, sube, "şubenin_baska_yerine_yerlestirilebildimi_case2_qwhjk", path, "Şubenin bu saati uygun değil.") Then
                                                    '''' tamam burda boşa daha uygun bir ders var. Boşa onu yerleştirelim. bırakılan ders de buraya yerleştir.
                                                    TryRelocateSectionCase2 = -1
                                                    ' Both cells at szzz are cleared before any AppState
                                                    ' call, because path is written into exactly these
                                                    ' two cells. The last ResetSlot argument is True
                                                    ' only for the second hour.
                                                    ResetSlot(szzz, sube, indexbergec, "şubenin_başka_yerine_yerleştirelebildimi_case2_efgfgf", False)
                                                    ResetSlot(szzz + 1, sube, indexbergec, "şubenin_başka_yerine_yerleştirelebildimi_case2_çççç", True)

                                                    ' The moved block gets its old Offsets value Cvp,
                                                    ' while path's cells get degerliyer. The True and
                                                    ' False arguments separate the first hour of each
                                                    ' block from the second.
                                                    Call AppState(orun, sube, indexbergec, 2, True, ScheduleData.Branches(sube).Aliases(orun), "şubenin_başka_yerine_yerleştirelebildimi_case2_hjk", Cvp)
                                                    Call AppState(orun + 1, sube, indexbergec, 2, False, ScheduleData.Branches(sube).Aliases(orun + 1), "şubenin_başka_yerine_yerleştirelebildimi_case2_yuo", Cvp)
                                                    Call AppState(szzz, sube, path, 2, True, ScheduleData.Branches(sube).Aliases(szzz), "şubenin_başka_yerine_yerleştirelebildimi_case2_pol", degerliyer)
                                                    Call AppState(szzz + 1, sube, path, 2, False, ScheduleData.Branches(sube).Aliases(szzz), "şubenin_başka_yerine_yerleştirelebildimi_case2_klm", degerliyer)

                                                    ' The return value was set to -1 before the writes.
                                                    ' Leaving here means later blocks of the week are
                                                    ' never examined once one move succeeds.
                                                    Exit Function

                                                End If
                                            End If
                                        End If
                                    End If

                                Next orun
                                If Not HideRelocationPrompts Then
                                    ' By this point the For loop has ended, so orun is one past
                                    ' its last value (Count - 1). The message shows that
                                    ' number, not an hour that was tried.
                                    retvalue = MsgBox("  case 2  " & ScheduleData.Teachers(ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(szzz)).Hours).Subject & "  " & orun & "nın hiç boş saati yok!", MsgBoxStyle.YesNo)
                                End If
                                ' After this answer the outer loop goes on with the next start
                                ' hour szzz, so a block with no usable pair does not end the
                                ' search.
                                If retvalue = 6 Then
                                    HideRelocationPrompts = True
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        Next szzz

    End Function

    ''' <summary>
    ''' Walks the section's occupied, unlocked hours whose Names entry differs from path's Room. At
    ''' a block start it tries to move the lesson there elsewhere so that path can take its hours.
    ''' Returns -1 on success, recording the placement in ClassRows(degerliyer), and 0 otherwise.
    ''' </summary>
    Public Function TryPlaceSectionCase1(ByVal sube As Integer, ByVal path As Integer, ByVal degerliyer As Integer) As Integer
        Dim orun As Integer
        Dim retvalue As Short
        Dim orun11 As Integer
        Dim indx As Integer

        ' retvalue is a Short that starts at 0, so while prompts are hidden the Yes test below
        ' fails and leaves the flag unchanged.
        If Not HideRelocationPrompts Then retvalue = MsgBox("case 1  " & ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject & "  " & ScheduleData.Branches(sube).Title & "  ", MsgBoxStyle.YesNo)
        If retvalue = 6 Then
            HideRelocationPrompts = True
        End If
        TryPlaceSectionCase1 = 0

        For orun = 0 To ScheduleData.Week.Count - 1
            If ScheduleData.Branches(sube).Marks(orun) Then
                If Not ScheduleData.Branches(sube).Locks(orun) Then
                    If ScheduleData.Branches(sube).Names(orun) <> ScheduleData.Assignments(path).Room Then
                        ' indx is the length of the block at orun. Only the values 1 and 2 lead to
                        ' a move; any other value falls through and nothing is done for that hour.
                        indx = ScheduleData.Branches(sube).Keys(orun)
                        If Not HideRelocationPrompts Then retvalue = MsgBox("case 1   bu saat dolu   " & orun, MsgBoxStyle.YesNo)
                        If retvalue = 6 Then
                            HideRelocationPrompts = True
                        End If

                        ' Cells that are not block starts are skipped, so a two-hour lesson is
                        ' only ever taken up from its first hour.
                        If ScheduleData.Branches(sube).BlockStarts(orun) Then
                            '' birincil ders yerlestir

                            If Not HideRelocationPrompts Then retvalue = MsgBox("case 1 birincil=true   " & orun, MsgBoxStyle.YesNo)
                            If retvalue = 6 Then
                                HideRelocationPrompts = True
                            End If
                            '' 1 saatlik ders
                            If indx = 1 Then
                                If Not HideRelocationPrompts Then retvalue = MsgBox("case 1   1 saatlik  " & orun, MsgBoxStyle.YesNo)
                                If retvalue = 6 Then
                                    HideRelocationPrompts = True
                                End If
                                ' Every hour orun11 is tried as the new single hour for the
                                ' displaced lesson Weights(orun). Passing the same hour as both
                                ' start and end makes each check cover one cell.
                                For orun11 = 0 To ScheduleData.Week.Count - 1
                                    If CheckTeacherConflict(orun11, orun11, ScheduleData.Branches(sube).Weights(orun), "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_HGAHS", "Öğretmenin bu saati uygun değil.") Then
                                        If CheckTeacherConflict(orun, orun, path, "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_FWBVE", "Öğretmenin bu saati uygun değil.") Then
                                            If IsSlotAvailable(orun11, orun11, sube, "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_FWGVEB", ScheduleData.Branches(sube).Weights(orun), "Şubenin bu saati uygun değil.") Then
                                                ' The cell at orun is cleared first. Then the
                                                ' displaced lesson is written at orun11 and path at
                                                ' orun, both with degerliyer as the last AppState
                                                ' argument.
                                                TryPlaceSectionCase1 = -1
                                                ResetSlot(orun, sube, ScheduleData.Branches(sube).Weights(orun), "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_PPASO", True)
                                                Call AppState(orun11, sube, ScheduleData.Branches(sube).Weights(orun), 1, True, ScheduleData.Branches(sube).Aliases(orun11), "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_TTDVC", degerliyer)
                                                Call AppState(orun, sube, path, 1, True, ScheduleData.Branches(sube).Aliases(orun), "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_GHGANB", degerliyer)
                                                ' ClassRows(degerliyer) records path's new place:
                                                ' Span 1 for a single hour, Column the hour orun,
                                                ' and Extra set for that hour.
                                                ScheduleData.ClassRows(degerliyer).Span = 1
                                                ScheduleData.ClassRows(degerliyer).Column = orun
                                                ScheduleData.ClassRows(degerliyer).Extra(orun) = True
                                                Exit Function
                                            End If
                                        End If
                                    End If

                                Next

                            End If

                            '' 2 saatlik ders
                            If indx = 2 Then
                                If Not HideRelocationPrompts Then retvalue = MsgBox("case 1   1 saatlik  " & orun, MsgBoxStyle.YesNo)
                                If retvalue = 6 Then
                                    HideRelocationPrompts = True
                                End If
                                ' orun11 stops at Count - 2 so that the pair orun11 and orun11 + 1
                                ' always lies inside the week.
                                For orun11 = 0 To ScheduleData.Week.Count - 2
                                    If CheckTeacherConflict(orun11, orun11 + 1, ScheduleData.Branches(sube).Weights(orun), "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_hgAPOL", "Öğretmenin bu saati uygun değil.") Then
                                        If CheckTeacherConflict(orun, orun + 1, path, "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_tream", "Öğretmenin bu saati uygun değil.") Then
                                            If IsSlotAvailable(orun11, orun11 + 1, sube, "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_wttwm", ScheduleData.Branches(sube).Weights(orun), "Şubenin bu saati uygun değil.") Then
                                                TryPlaceSectionCase1 = -1
                                                ' Only one ResetSlot call is made here, for orun
                                                ' with path. path's own two cells are then written
                                                ' field by field below instead of through AppState.
                                                ResetSlot(orun, sube, path, "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_hghgar", True)

                                                Call AppState(orun11, sube, ScheduleData.Branches(sube).Weights(orun), 2, True, ScheduleData.Branches(sube).Aliases(orun11), "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_phcpq", degerliyer)
                                                Call AppState(orun11 + 1, sube, ScheduleData.Branches(sube).Weights(orun), 2, False, ScheduleData.Branches(sube).Aliases(orun11 + 1), "şubenin_başka_yerine_yerleştirelebildimi_case1_and_case2_wnha", degerliyer)

                                                ' These writes reach the displaced lesson through
                                                ' Branches(sube).Weights(orun). They must stay
                                                ' before Weights(orun) is overwritten with path's
                                                ' Index further down, or they would address a
                                                ' different assignment. The displaced lesson's Locks
                                                ' are cleared and its Sizes set to -1, while path's
                                                ' Sizes take the section's Index.
                                                ScheduleData.Assignments(path).Sizes(orun) = ScheduleData.Branches(sube).Index
                                                ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(orun)).Locks(orun) = False
                                                ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(orun)).Sizes(orun) = -1

                                                ScheduleData.Assignments(path).Sizes(orun + 1) = ScheduleData.Branches(sube).Index
                                                ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(orun)).Locks(orun + 1) = False
                                                ScheduleData.Assignments(ScheduleData.Branches(sube).Weights(orun)).Sizes(orun + 1) = -1

                                                ' Both section cells get path's room, subject,
                                                ' teacher entry and Index. BlockStarts is True only
                                                ' on the first hour and Keys is 2 on both, the same
                                                ' shape the searches in this file look for.
                                                ScheduleData.Branches(sube).Names(orun) = ScheduleData.Assignments(path).Room
                                                ScheduleData.Branches(sube).Labels(orun) = ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject
                                                ScheduleData.Branches(sube).BlockStarts(orun) = True
                                                ScheduleData.Branches(sube).Keys(orun) = 2
                                                ScheduleData.Branches(sube).Marks(orun) = True
                                                ScheduleData.Branches(sube).Hours(orun) = ScheduleData.Assignments(path).Hours
                                                ScheduleData.Branches(sube).Weights(orun) = ScheduleData.Assignments(path).Index
                                                ScheduleData.Branches(sube).Steps(orun) = degerliyer

                                                ScheduleData.Branches(sube).Names(orun + 1) = ScheduleData.Assignments(path).Room
                                                ScheduleData.Branches(sube).Labels(orun + 1) = ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject
                                                ScheduleData.Branches(sube).BlockStarts(orun + 1) = False
                                                ScheduleData.Branches(sube).Keys(orun + 1) = 2
                                                ScheduleData.Branches(sube).Marks(orun + 1) = True
                                                ScheduleData.Branches(sube).Hours(orun + 1) = ScheduleData.Assignments(path).Hours
                                                ScheduleData.Branches(sube).Weights(orun + 1) = ScheduleData.Assignments(path).Index
                                                ScheduleData.Branches(sube).Steps(orun + 1) = degerliyer

                                                ' path is locked at both hours and its Span grows by
                                                ' 2. For example, a Span of 4 becomes 6.
                                                ScheduleData.Assignments(path).Locks(orun) = True
                                                ScheduleData.Assignments(path).Locks(orun + 1) = True
                                                ScheduleData.Assignments(path).Span = ScheduleData.Assignments(path).Span + 2

                                                ' ClassRows(degerliyer) gets Span 2 here, against 1
                                                ' in the one-hour branch. Column and Extra mark only
                                                ' the block's first hour.
                                                ScheduleData.ClassRows(degerliyer).Span = 2
                                                ScheduleData.ClassRows(degerliyer).Column = orun
                                                ScheduleData.ClassRows(degerliyer).Extra(orun) = True

                                                Exit Function
                                            End If
                                        End If
                                    End If
                                Next

                            End If

                        End If
                    End If


                End If
            End If
        Next orun

    End Function

    ''' <summary>
    ''' Takes path first and sube second, unlike the other placement methods. It looks for an
    ''' unlocked one-hour lesson in the section, taught through another Teachers entry, and an hour
    ''' ogt that can take that lesson. It swaps the two and returns -1 on the first match, or 0 if
    ''' none is found.
    ''' </summary>
    Public Function TrySwapSingleHour(ByVal path As Integer, ByVal sube As Integer, ByVal degerliyer As Integer) As Integer

        Dim orun As Integer
        Dim ogt As Integer
        Dim indexbergec As Integer
        Dim Cvp As Integer
        TrySwapSingleHour = 0


        For orun = 0 To ScheduleData.Week.Count - 1
            If ScheduleData.Branches(sube).Keys(orun) = 1 Then
                If Not ScheduleData.Branches(sube).Locks(orun) Then
                    indexbergec = ScheduleData.Branches(sube).Weights(orun)
                    ' Cvp keeps the lesson's Offsets value so it can be passed again when the
                    ' lesson is rewritten at ogt after its cell is cleared.
                    Cvp = ScheduleData.Branches(sube).Offsets(orun)
                    If Not ScheduleData.Assignments(indexbergec).Hours = ScheduleData.Assignments(path).Hours Then
                        ' This check does not depend on ogt, so it runs once per hour before the
                        ' inner search over ogt.
                        If CheckTeacherConflict(orun, orun, path, "şubenin_başka_yerine_yerleştirelebildimi_case1", "Öğretmenin bu saati uygun değil.") Then
                            For ogt = 0 To ScheduleData.Week.Count - 1
                                If IsSlotAvailable(ogt, ogt, sube, "şubenin_başka_yerine_yerleştirelebildimi_case1", indexbergec, "Şubenin bu saati uygun değil.") Then
                                    If CheckTeacherConflict(ogt, ogt, indexbergec, "şubenin_başka_yerine_yerleştirelebildimi_case1", "Öğretmenin bu saati uygun değil.") Then
                                        ' This last check is made at orun with sube in the
                                        ' assignment position, and it also gives the same answer
                                        ' for every ogt.
                                        If CheckTeacherConflict(orun, orun, sube, "şubenin_başka_yerine_yerleştirelebildimi_case1", "Öğretmenin bu saati uygun değil.") Then

                                            ' The cell is cleared before the writes. The lesson
                                            ' goes to ogt with its old Cvp, and path takes orun
                                            ' with degerliyer.
                                            ResetSlot(orun, sube, indexbergec, "şubenin_başka_yerine_yerleştirelebildimi_case1_2222", True)
                                            Call AppState(ogt, sube, indexbergec, 1, True, ScheduleData.Branches(sube).Aliases(ogt), "şubenin_başka_yerine_yerleştirelebildimi_case1_1111", Cvp)
                                            Call AppState(orun, sube, path, 1, True, ScheduleData.Branches(sube).Aliases(orun), "şubenin_başka_yerine_yerleştirelebildimi_case1_33333", degerliyer)
                                            TrySwapSingleHour = -1
                                            Exit Function
                                        End If

                                    End If
                                End If
                            Next
                        End If
                    End If
                End If


            End If
        Next orun

    End Function

    ''' <summary>
    ''' Handles Enter (13) and Space (32). Col - 2 is used as the section index, and Row - 1 is
    ''' turned into a week cell index by ToCellIndex, because the first two columns and the first
    ''' row hold labels.
    ''' </summary>
    Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles ScheduleGrid.KeyDownEvent
        If e.keyCode = 13 Or e.keyCode = 32 Then
            If ScheduleData.Branches(ScheduleGrid.Col - 2).Marks(ScheduleData.ToCellIndex(ScheduleGrid.Row - 1)) = True Then
                ' The cell index + 1 Mod 10 gives the hour within the day. A result of 0 is the tenth
                ' hour. For example, cell 13 gives hour 4 and cell 19 gives hour 10.
                If (ScheduleData.ToCellIndex(ScheduleGrid.Row - 1) + 1) Mod 10 = 0 Then
                    ' FindGroupIndex turns the cell index into the day's position in Week.Names,
                    ' which supplies the day name in the message.
                    MsgBox(ScheduleData.Branches(ScheduleGrid.Col - 2).Title + "  şubesinin  " + ScheduleData.Week.Names(ScheduleData.FindGroupIndex(CByte(ScheduleData.ToCellIndex(ScheduleGrid.Row - 1)))) + "  10.  saati dolu!")
                Else
                    MsgBox(ScheduleData.Branches(ScheduleGrid.Col - 2).Title + "  şubesinin " + ScheduleData.Week.Names(ScheduleData.FindGroupIndex(CByte(ScheduleData.ToCellIndex(ScheduleGrid.Row - 1)))) + "  günü  " + CStr((ScheduleData.ToCellIndex(ScheduleGrid.Row - 1) + 1) Mod 10) + ".  saati dolu!")

                End If


            End If
            ' This test is the negation of the one above, so a filled cell gets only the message
            ' and an empty cell only the dialog.
            If Not ScheduleData.Branches(ScheduleGrid.Col - 2).Marks(ScheduleData.ToCellIndex(ScheduleGrid.Row - 1)) = True Then
                LessonAssignForm.Instance.DayComboBox.SelectedIndex = ScheduleData.FindGroupIndex(CByte(ScheduleData.ToCellIndex(ScheduleGrid.Row - 1)))
                ' The Tags carry the section code and the cell index of the grid row, so the dialog
                ' can find the slot without reading the display text.
                LessonAssignForm.Instance.FirstTextBox.Tag = ScheduleData.Branches(ScheduleGrid.Col - 2).Index
                LessonAssignForm.Instance.FirstTextBox.Text = ScheduleData.Branches(ScheduleGrid.Col - 2).Title
                ' A remainder of 0 is shown as the 10th hour. For example, cell 19 shows "10.
                ' saat".
                If (ScheduleData.ToCellIndex(ScheduleGrid.Row - 1) + 1) Mod 10 <> 0 Then
                    LessonAssignForm.Instance.SecondTextBox.Text = CStr((ScheduleData.ToCellIndex(ScheduleGrid.Row - 1) + 1) Mod 10) & ". saat"
                Else
                    LessonAssignForm.Instance.SecondTextBox.Text = "10. saat"
                End If

                LessonAssignForm.Instance.SecondTextBox.Tag = ScheduleData.ToCellIndex(ScheduleGrid.Row - 1)
                ' The dialog is shown only after its day, texts and Tags are set, so it opens
                ' already pointing at the chosen section and hour.
                Support.ShowForm(LessonAssignForm.Instance, 1, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only when the sender's Checked property, read late-bound, is True. It clears the grid
    ''' and writes day and hour labels for five days of MaxLoad hours each. It then writes teacher
    ''' names across row 0 from column 2 on, and each teacher's Labels down that teacher's column.
    ''' </summary>
    Private Sub FillGridFromTimetable(ByVal sender As Object, ByVal e As EventArgs)

        Dim gunNo, A As Integer
        Dim B As Short
        Dim sat_sayac As Integer
        Dim kol_sayac As Short
        If sender.Checked Then
            ScheduleGrid.Clear()
            ScheduleGrid.TextMatrix(0, 0) = "      ALNENOR"
            For gunNo = 0 To 4
                For A = 0 To ScheduleData.Plan.MaxLoad - 1
                    ' Row 0 is the header, so the rows for each day start at gunNo * MaxLoad + 1.
                    ' For example, with MaxLoad = 8, day 2, hour 3 lands on row 2 * 8 + 2 + 1 =
                    ' 19. Column 0 holds the day name and column 1 the hour label.
                    ScheduleGrid.TextMatrix(gunNo * ScheduleData.Plan.MaxLoad + A + 1, 1) = A + 1 & ". Saat"
                    ScheduleGrid.TextMatrix(gunNo * ScheduleData.Plan.MaxLoad + A + 1, 0) = ScheduleData.Week.Names(gunNo)
                Next A
            Next gunNo
            ' MergeCol(0) lets the repeated day names in column 0 be drawn as one merged cell per
            ' day.
            ScheduleGrid.MergeCol(0) = True

            For B = 0 To ScheduleData.Plan.TeacherCount - 1
                ScheduleGrid.TextMatrix(0, 2 + B) = ScheduleData.Teachers(B).Teacher
            Next B
            ' Hour index k goes to row k + 1, so the data lines up with the labels only if k
            ' belongs to day k \ MaxLoad and hour k Mod MaxLoad. For example, with MaxLoad = 8, k
            ' = 18 lands on row 19, the row labelled day 2, "3. Saat".
            For sat_sayac = 0 To ScheduleData.Plan.TeacherCount - 1
                For kol_sayac = 0 To ScheduleData.Week.Count - 1
                    ScheduleGrid.TextMatrix(kol_sayac + 1, sat_sayac + 2) = ScheduleData.Teachers(sat_sayac).Labels(kol_sayac)
                Next kol_sayac
            Next sat_sayac
        End If
    End Sub

    ''' <summary>
    ''' Works through each hour pair at which CanAssignLesson accepts path in section sube. At each
    ''' one it looks in another section for a two-hour block there carrying path's teacher Subject,
    ''' and for a second block in that section with another Subject. The first swap that passes the
    ''' teacher checks makes the two blocks trade places and writes path into sube at the freed
    ''' pair. Returns True then, and False if no swap is found.
    ''' </summary>
    Public Function ReorganiseCase2(ByVal sube As Integer, ByVal path As Integer, ByVal degerliyer As Integer) As Boolean

        Dim orun1, orun2, orun11, index1, index2 As Integer
        Dim ogts As String
        Dim cok, cv As Integer
        ReorganiseCase2 = False

        ogts = ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject

        For orun11 = 0 To ScheduleData.Week.Count - 2
            If CanAssignLesson(orun11, orun11 + 1, sube, 2, "re_organise_case2_rtxm", path, "neden_müsait_deil_unknown") Then
                For orun1 = 0 To ScheduleData.Plan.BranchCount - 1                    'orun1-> icerisinden ders alınan subeler
                    If orun1 <> sube Then
                        If ScheduleData.Branches(orun1).Marks(orun11) = True Then
                            If ScheduleData.Branches(orun1).Keys(orun11) = 2 Then
                                If ScheduleData.Branches(orun1).BlockStarts(orun11) = True Then
                                    If ScheduleData.Branches(orun1).Labels(orun11) = ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject Then
                                        ' cok and cv keep the first block's Weights and Offsets
                                        ' values, which are needed because its cells are cleared
                                        ' before it is written again.
                                        cok = ScheduleData.Branches(orun1).Weights(orun11)
                                        cv = ScheduleData.Branches(orun1).Offsets(orun11)
                                        For orun2 = 0 To ScheduleData.Week.Count - 2    ' orun2--> aranan ikinci saate kadar gitsin
                                            ' The teacher check at orun2 uses path, whose teacher
                                            ' Subject equals the label of block cok, the block
                                            ' that moves to orun2.
                                            If CheckTeacherConflict(orun2, orun2 + 1, path, "re_organise_case2_uyğa", "Öğretmenin bu saati uygun değil.") Then
                                                If ScheduleData.Branches(orun1).Marks(orun2) = True Then
                                                    If ScheduleData.Branches(orun1).Keys(orun2) = 2 Then
                                                        If ScheduleData.Branches(orun1).BlockStarts(orun2) = True Then
                                                            If ScheduleData.Branches(orun1).Labels(orun2) <> ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject Then     ' aranan ogretmen yukardaki ogretmenden farklı olmalı
                                                                index1 = ScheduleData.Branches(orun1).Weights(orun2)
                                                                index2 = ScheduleData.Branches(orun1).Offsets(orun2)
                                                                ' The other block, index1, must fit at orun11 and
                                                                ' orun11 + 1, the pair it takes over from cok.
                                                                If CheckTeacherConflict(orun11, orun11 + 1, index1, "re_organise_case2_poza", "Öğretmenin bu saati uygun değil.") Then
                                                                    'buraya kadar öğretmen uygun
                                                                    ResetSlot(orun11, orun1, cok, "re_organise_case2_uuza", False)
                                                                    ResetSlot(orun11 + 1, orun1, cok, "re_organise_case2_hklx", True)
                                                                    ResetSlot(orun2, orun1, index1, "re_organise_case2_ğğsd", False)
                                                                    ResetSlot(orun2 + 1, orun1, index1, "re_organise_case2_dfdfdf", True)
                                                                    ' All four cells of both blocks are cleared before
                                                                    ' either block is written back, because each block
                                                                    ' goes into the cells the other leaves.
                                                                    Call AppState(orun2, orun1, cok, 2, True, CStr(ScheduleData.Branches(orun1).Locks(orun2)), "re_organise_case2_hgfr", cv)
                                                                    Call AppState(orun2 + 1, orun1, cok, 2, False, CStr(ScheduleData.Branches(orun1).Locks(orun2 + 1)), "re_organise_case2_lkww", cv)
                                                                    'simdi yukardaki kısmı istenen saate koy
                                                                    Call AppState(orun11, orun1, index1, 2, True, CStr(ScheduleData.Branches(orun1).Locks(orun11)), "re_organise_case2_hhaa", index2)
                                                                    Call AppState(orun11 + 1, orun1, index1, 2, False, CStr(ScheduleData.Branches(orun1).Locks(orun11 + 1)), "re_organise_case2_ttcc", index2)
                                                                    ' For path's two cells in sube, the sixth AppState
                                                                    ' argument is the CStr text of section orun1's Locks
                                                                    ' at the same hour. These Locks are read after the
                                                                    ' ResetSlot calls.
                                                                    Call AppState(orun11, sube, path, 2, True, CStr(ScheduleData.Branches(orun1).Locks(orun11)), "re_organise_case2_kkcc", degerliyer)
                                                                    Call AppState(orun11 + 1, sube, path, 2, False, CStr(ScheduleData.Branches(orun1).Locks(orun11 + 1)), "re_organise_case2_abdabd", degerliyer)
                                                                    ReorganiseCase2 = True
                                                                    Exit Function
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next orun2
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next orun1
            End If
        Next orun11

    End Function


    ''' <summary>
    ''' Looks in every other section for an unlocked two-hour block in path's Room that carries
    ''' path's teacher Subject. It moves that block to another hour pair in its own section and puts
    ''' path into sube at the block's old hours. Returns True on the first move that passes every
    ''' check, and False otherwise.
    ''' </summary>
    Public Function FillEmptySlots(ByVal sube As Integer, ByVal path As Integer, ByVal degerliyer As Integer) As Boolean
        Dim orun As Integer
        Dim orun1, orun11, orun2 As Integer
        Dim sbn, cok, cv, cov1 As Integer
        FillEmptySlots = False

        For sbn = 0 To ScheduleData.Plan.BranchCount - 1
            If sbn = sube Then
                Continue For
            End If
            For orun = 0 To ScheduleData.Week.Count - 1
                If ScheduleData.Branches(sbn).Marks(orun) Then
                    If ScheduleData.Branches(sbn).Names(orun) = ScheduleData.Assignments(path).Room Then
                        If ScheduleData.Branches(sbn).Labels(orun) = ScheduleData.Teachers(ScheduleData.Assignments(path).Hours).Subject Then
                            If ScheduleData.Branches(sbn).Keys(orun) = 2 Then
                                If ScheduleData.Branches(sbn).BlockStarts(orun) = True Then
                                    If Not ScheduleData.Branches(sbn).Locks(orun) Then
                                        If Not ScheduleData.Branches(sbn).Locks(orun + 1) Then
                                            orun1 = orun
                                            ' cok holds the block's Steps value and cv its
                                            ' assignment index. Both are kept because the block's
                                            ' cells are cleared before it is rewritten at orun2.
                                            cok = ScheduleData.Branches(sbn).Steps(orun)
                                            cv = ScheduleData.Branches(sbn).Weights(orun)

                                            For orun11 = 0 To ScheduleData.Week.Count - 2
                                                If IsSlotAvailable(orun11, orun11 + 1, sbn, "boslukları_doldur_case2_err", cv, "Şubenin bu saati uygun değil.") Then
                                                    ' The teacher check for the new pair uses path,
                                                    ' whose teacher Subject matches the label of the
                                                    ' block being moved there.
                                                    If CheckTeacherConflict(orun11, orun11 + 1, path, "boslukları_doldur_case2_grr", "Öğretmenin bu saati uygun değil.") Then
                                                        orun2 = orun11
                                                        cov1 = ScheduleData.Branches(sbn).Weights(orun11)
                                                        If Not ScheduleData.Assignments(path).Locks(orun2) Then
                                                            If Not ScheduleData.Assignments(path).Locks(orun2 + 1) Then
                                                                ' Both hours of the new pair must give the same
                                                                ' FindGroupIndex, so the moved block stays within
                                                                ' one day group.
                                                                If ScheduleData.FindGroupIndex(orun2) = ScheduleData.FindGroupIndex(orun2 + 1) Then
                                                                    ' path must fit in sube at orun1 and orun1 + 1, the
                                                                    ' block's old hours, which is where it is written
                                                                    ' below.
                                                                    If IsSlotAvailable(orun1, orun1 + 1, sube, "boslukları_doldur_case2_hrr", path, "Şubenin bu saati uygun değil.") Then
                                                                        ResetSlot(orun1, sbn, cv, "şubenin_başka_yerine_yerleştirelebildimi_case1", False)
                                                                        ResetSlot(orun1 + 1, sbn, cv, "şubenin_başka_yerine_yerleştirelebildimi_case1", True)

                                                                        ' The moved block gets its Steps value cok as the
                                                                        ' last AppState argument, while path gets
                                                                        ' degerliyer.
                                                                        Call AppState(orun2, sbn, cv, 2, True, ScheduleData.Branches(sbn).Aliases(orun2), "boşlukları_doldur_case2", cok)
                                                                        Call AppState(orun2 + 1, sbn, cv, 2, False, ScheduleData.Branches(sbn).Aliases(orun2 + 1), "boşlukları_doldur_case2", cok)
                                                                        Call AppState(orun1, sube, path, 2, True, ScheduleData.Branches(sbn).Aliases(orun1), "boşlukları_doldur_case2", degerliyer)
                                                                        Call AppState(orun1 + 1, sube, path, 2, False, ScheduleData.Branches(sube).Aliases(orun1 + 1), "boşlukları_doldur_case2", degerliyer)
                                                                        FillEmptySlots = True
                                                                        Exit Function
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next orun11
                                            ' Reached only when no pair worked for this block.
                                            ' Exit For leaves the hour loop, so only the first
                                            ' matching block of each section is tried before the
                                            ' search moves to the next section.
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next orun
        Next sbn
    End Function

End Class
