Partial Class TimetableForm
    Inherits System.Windows.Forms.Form

    Public WithEvents DetailBox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Checks the form fields, then rejects a full name or short name that an active teacher record
    ''' already uses. It then writes the new teacher into the first free teacher slot of the
    ''' random-access file and rewrites record 1 with the teacher count raised by one.
    ''' </summary>
    Private Sub SaveTeacher(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTeacherButton.Click
        If IsLoaded = True Then
            ' Saving is refused while the distribution status reads "being prepared" or "being
            ' distributed"; message 4 is shown instead.
            If DistributionStatus <> "Hazırlanılıyor..." And DistributionStatus <> "Dağıtılıyor..." Then
                'seçilen öğretmen yeni öğretmen ise yeni kayıt atılacak
                'eklenmeden önce kontrol yapılacak
                Dim isDuplicate As Boolean = False

                ' The empty-field checks run in form order and stop at the first empty field,
                ' putting focus on it so the user can fill it in.
                If FullNameBox.Text = "" Then
                    MsgBox("Ad ve Soyad girilmedi!")
                    FullNameBox.Focus()
                    Exit Sub
                End If

                If isDuplicate = True Then
                    MsgBox(FullNameBox.Text & " zaten kayıtlı!")
                    FullNameBox.SelectionStart = 0
                    FullNameBox.SelectionLength = Len(FullNameBox.Text)
                    FullNameBox.Focus()
                    Exit Sub
                End If

                If ClassNameBox.Text = "" Then
                    MsgBox("Öğretmen için Kısa Adı giriniz!")
                    ClassNameBox.Focus()
                    Exit Sub
                End If

                If AreaCombo.Text = "" Then
                    MsgBox("Alanı giriniz")
                    AreaCombo.Focus()
                    Exit Sub
                End If

                If MaxCourseCombo.Text = "" Then
                    MsgBox("Alabileceği Maksimum Ders Sayısını giriniz!")
                    MaxCourseCombo.Focus()
                    Exit Sub
                End If

                ' When a distribution exists, the user must confirm first. Confirming clears
                ' HasSavedDistribution and calls CancelDeployment before the file is opened, so
                ' the distribution is already cancelled even if a later duplicate check stops the
                ' save.
                If IsDistributed = True Then
                    If MsgBox(MessageTexts(3), MsgBoxStyle.OkCancel) = vbCancel Then
                        Exit Sub
                    Else
                        'çakışanları sil
                        Plan.HasSavedDistribution = False
                        CancelDeployment(0, "", False, False)
                    End If
                End If

                'ilk kayıttaki sayılardan öğretmen sayısını al
                FileOpen(1, FilePath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)

                ' Record 1 is the counts record: Names(0) teachers, (1) courses, (2) branches, (3)
                ' assignments. The stored teacher count is read here so that the value written
                ' back is stored plus one, e.g. 7 becomes 8.
                FileGet(1, CodeList, 1)
                Plan.TeacherCount = CodeList.Names(0)

                If Plan.TeacherCount <> 0 Then
                    ' Preserve keeps the existing Teachers entries while the array is resized to
                    ' the stored count.
                    ReDim Preserve Teachers(Plan.TeacherCount - 1)
                End If

                FilterCombo.Items.Add("Tümü")

                Dim recordNo As Integer = 1

                'dosyada var olan bütün öğretmenleri oku
                'tek tek ad soyadlarını karşılaştır
                Do Until EOF(1)
                    ' Each record is read by number. Only records typed "Öğretmen" with flag
                    ' "True" are compared, so the counts record and freed slots are skipped. The
                    ' match is exact string equality, so a name differing only in case or spacing
                    ' passes.
                    FileGet(1, CodeList, recordNo)
                    If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "True" Then
                        If CodeList.Names(0) = FullNameBox.Text Then 'ad soyad
                            ' The file is closed before leaving so that file number 1 is free for
                            ' the next FileOpen.
                            MsgBox("Bu öğretmen mevcut!")
                            FileClose(1)
                            Exit Sub
                        End If
                    End If
                    recordNo = recordNo + 1
                    isDuplicate = False
                Loop

                'dosyada var olan bütün öğretmenleri yeniden oku
                'tek tek kısa adlarını karşılaştır
                Seek(1, 1)
                ' The second pass restarts from record 1 and checks the short name in Names(1) the
                ' same way.
                recordNo = 1
                Do Until EOF(1)
                    FileGet(1, CodeList, recordNo)
                    If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "True" Then
                        If CodeList.Names(1) = ClassNameBox.Text Then 'kısa ad
                            MsgBox("Bu kısa ada sahip öğretmen mevcut!")
                            FileClose(1)
                            Exit Sub
                        End If
                    End If
                    recordNo = recordNo + 1
                    isDuplicate = False
                Loop

                Seek(1, 1)
                ' The third pass looks for the first teacher record whose flag is "False". Teacher
                ' slots already exist in the file, so a new teacher reuses a freed slot rather
                ' than being appended.
                recordNo = 1 'kayıt numarası

                'boş öğretmen kaydını bul ve yeni öğretmeni oraya yaz
                Do
                    ' Reaching end of file without a free slot shows the 100-teacher limit
                    ' message; nothing is written and the counts stay unchanged.
                    If EOF(1) Then
                        MsgBox("Öğretmen sayısı sınırı 100'dür!")
                        Exit Do
                    End If

                    FileGet(1, CodeList, recordNo)
                    If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "False" Then
                        CodeList.Names(0) = FullNameBox.Text       'ad soyad
                        CodeList.Names(1) = ClassNameBox.Text       'kısakod
                        CodeList.Names(2) = AreaCombo.Text       'alan
                        CodeList.Names(3) = MaxCourseCombo.SelectedItem      'sayı
                        ' Assigning the Boolean True to this field stores the text "True", which
                        ' is what the scans compare against.
                        CodeList.Names(42) = True
                        FilePut(1, CodeList, recordNo)

                        ' The counts record is rebuilt from Plan, with only the teacher count
                        ' changed. Names(41) and Names(42) are reset so that record 1 keeps its
                        ' "Sayılar" type and active flag.
                        CodeList.Names(0) = Plan.TeacherCount + 1
                        CodeList.Names(1) = Plan.CourseCount
                        CodeList.Names(2) = Plan.BranchCount
                        CodeList.Names(3) = Plan.AssignmentCount
                        CodeList.Names(41) = "Sayılar" 'tipi
                        CodeList.Names(42) = True
                        FilePut(1, CodeList, 1)

                        Exit Do
                    End If
                    recordNo = recordNo + 1
                    isDuplicate = False
                Loop
                FileClose(1)

                ' The inputs are cleared only after the file is closed. RefreshCounters then
                ' updates the displayed counts from the new state.
                FullNameBox.Text = ""
                ClassNameBox.Text = ""
                AreaCombo.SelectedIndex = -1
                MaxCourseCombo.SelectedIndex = -1

                FileClose(2)
                RefreshCounters()

                FullNameBox.Focus()
                Exit Sub

            Else
                MsgBox(MessageTexts(4))
            End If
        Else
            MsgBox(MessageTexts(0))
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds SlotList with one branch title per entry, in Branches order from 0 to BranchCount -
    ''' 1. When BranchCount is 0 the list stays empty.
    ''' </summary>
    Private Sub FillSlotList(ByVal filter As String)
        SlotList.Items.Clear()

        Dim xPos As Integer = 8600 - 2100
        Dim yPos As Integer = 10080

        For index As Short = 0 To Plan.BranchCount - 1
            ' The position steps 600 to the right and wraps past 8600. Starting at 6500, it goes
            ' 7100, 7700, 8300, then 8900 resets to 6500 and yPos rises from 10080 to 10880.
            xPos = xPos + 600
            If xPos > 8600 Then
                xPos = 8600 - 2100
                yPos = yPos + 800
            End If
            SlotList.Items.Add(Branches(index).Title)
        Next

    End Sub

    ''' <summary>
    ''' Deletes the active teacher record whose full name equals the second column of the selected
    ''' list row. It blanks the fields, sets the flag to False so SaveTeacher can reuse the slot,
    ''' and lowers the stored teacher count by one.
    ''' </summary>
    Private Sub DeleteTeacher(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteTeacherButton.Click
        If IsLoaded = True Then
            ' This check comes before the status check, so any existing assignment blocks deletion
            ' whatever the distribution status is.
            If Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information)
                Exit Sub
            End If

            If DistributionStatus <> "Hazırlanılıyor..." And DistributionStatus <> "Dağıtılıyor..." Then
                ' This uses the in-memory count. The count stored in the file is re-read only
                ' after the user confirms.
                If Plan.TeacherCount > 0 Then 'başlığın altı boş ise kayıt bulunmamıştır uyarısı yap
                    If ResultsListView.SelectedItems.Count <> 0 Then
                        If IsDistributed = True Then
                            If MsgBox(MessageTexts(3), MsgBoxStyle.OkCancel) = vbCancel Then
                                Exit Sub
                            Else
                                'çakışanları sil
                                Plan.HasSavedDistribution = False
                                CancelDeployment(0, "", False, False)
                            End If
                        End If

                        ' SubItems(1) is both the name shown in the prompt and the key used to
                        ' find the record. This relies on full names being unique, which
                        ' SaveTeacher and UpdateTeacher enforce.
                        If MsgBox(ResultsListView.SelectedItems(0).SubItems(1).Text & "'i silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            FileOpen(1, FilePath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)

                            FileGet(1, CodeList, 1)
                            Plan.TeacherCount = CodeList.Names(0)

                            If Plan.TeacherCount <> 0 Then
                                ReDim Teachers(Plan.TeacherCount - 1)
                            End If

                            If Plan.TeacherCount <> 0 Then
                                ReDim Teachers(Plan.TeacherCount - 1)
                            End If


                            FilterCombo.Items.Add("Tümü")

                            Dim i As Integer = 1
                            Do Until EOF(1)
                                FileGet(1, CodeList, i)
                                If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "True" Then

                                    If CodeList.Names(0) = ResultsListView.SelectedItems(0).SubItems(1).Text Then 'ad soyad
                                        ' Emptying fields 0 to 3 and setting the flag to False
                                        ' turns the record back into a free teacher slot.
                                        CodeList.Names(0) = ""    'ad soyad
                                        CodeList.Names(1) = ""    'kısakod
                                        CodeList.Names(2) = ""    'alan
                                        CodeList.Names(3) = ""    'ders sayısı
                                        CodeList.Names(42) = False
                                        FilePut(1, CodeList, i)

                                        ' The count is lowered from the value just read out of
                                        ' record 1, e.g. 8 becomes 7. The other counts are
                                        ' rewritten unchanged from Plan.
                                        CodeList.Names(0) = Plan.TeacherCount - 1
                                        CodeList.Names(1) = Plan.CourseCount
                                        CodeList.Names(2) = Plan.BranchCount
                                        CodeList.Names(3) = Plan.AssignmentCount
                                        CodeList.Names(41) = "Sayılar"
                                        CodeList.Names(42) = True
                                        FilePut(1, CodeList, 1)
                                        ' A match ends the scan, so the file is closed and the
                                        ' counters refreshed before leaving. If no record matches,
                                        ' the loop runs to end of file and the file is closed with
                                        ' the counts untouched.
                                        FileClose(1)

                                        RefreshCounters()
                                        Exit Sub 'kayıt bulundu, çıkış yap
                                    End If
                                End If
                                i = i + 1
                                Dim isDuplicate As Boolean = False
                            Loop
                            FileClose(1)



                        Else 'vbno
                            Exit Sub
                        End If

                    Else    'seçilmemiş
                        MsgBox("Öğretmen seçiniz!")

                    End If
                Else    'dosyada satır yok
                    MsgBox("Kayıtlı öğretmen bulunmamktadır.")
                End If
            Else
                MsgBox(MessageTexts(4))
            End If
        Else
            MsgBox(MessageTexts(0))
        End If
    End Sub

    ''' <summary>
    ''' Only sets ShowStepDialogs to True each time it runs; it has no Handles clause in this file.
    ''' </summary>
    Private Sub MarkModified(ByVal sender As Object, ByVal e As EventArgs)
        ShowStepDialogs = True
    End Sub


    ''' <summary>
    ''' Checks the fields and then overwrites, in place, the active teacher record whose full name
    ''' equals the selected row. Only the full name is checked for clashes, and the counts record is
    ''' left as it is, since the number of teachers does not change.
    ''' </summary>
    Private Sub UpdateTeacher(ByVal sender As Object, ByVal e As EventArgs) Handles UpdateTeacherButton.Click
        If IsLoaded = True Then
            If DistributionStatus <> "Hazırlanılıyor..." And DistributionStatus <> "Dağıtılıyor..." Then
                If ResultsListView.SelectedItems.Count <> 0 Then
                    Dim i As Short

                    Dim isDuplicate As Boolean = False

                    If FullNameBox.Text = "" Then
                        MsgBox("Adı ve Soyadı girilmedi!")
                        Exit Sub
                    End If

                    If isDuplicate = True Then
                        MsgBox(FullNameBox.Text & " zaten kayıtlı!")
                        FullNameBox.SelectionStart = 0
                        FullNameBox.SelectionLength = Len(FullNameBox.Text)
                        FullNameBox.Focus()

                        Exit Sub
                    End If

                    If ClassNameBox.Text = "" Then
                        MsgBox("Öğretmen için kısa bir ad giriniz!")
                        Exit Sub
                    End If

                    If AreaCombo.Text = "" Then
                        MsgBox("Alanı giriniz")
                        Exit Sub
                    End If

                    If MaxCourseCombo.Text = "" Then
                        MsgBox("Ders sayısını giriniz!")
                        Exit Sub
                    End If

                    If IsDistributed = True Then
                        If MsgBox(MessageTexts(3), MsgBoxStyle.OkCancel) = vbCancel Then
                            Exit Sub
                        Else
                            'çakışanları sil
                            Plan.HasSavedDistribution = False
                            CancelDeployment(0, "", False, False)
                        End If
                    End If

                    FileOpen(1, FilePath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)

                    i = 1

                    Do Until EOF(1)
                        FileGet(1, CodeList, i)
                        If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "True" Then
                            ' The second condition exempts the selected teacher's own record.
                            ' Saving under the same name therefore passes, while taking another
                            ' active teacher's name fails.
                            If CodeList.Names(0) = FullNameBox.Text And CodeList.Names(0) <> ResultsListView.SelectedItems(0).SubItems(1).Text Then 'ad soyad
                                MsgBox("Bu öğretmen mevcut!")
                                FileClose(1)
                                Exit Sub
                            End If
                        End If
                        i = i + 1
                        isDuplicate = False
                    Loop
                    FileClose(1)

                    ' The file is reopened so that the second scan starts again from record 1.
                    FileOpen(1, FilePath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)

                    Dim recordNo As Short = 1

                    Do Until EOF(1)

                        FileGet(1, CodeList, recordNo)

                        If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "True" Then
                            ' The record is found by its old name, taken from the list row. Its
                            ' number stays the same, so only fields 0 to 3 and the flag change.
                            If CodeList.Names(0) = ResultsListView.SelectedItems(0).SubItems(1).Text Then 'ad soyad
                                CodeList.Names(0) = FullNameBox.Text       'ad soyad
                                CodeList.Names(1) = ClassNameBox.Text       'kısakod
                                CodeList.Names(2) = AreaCombo.Text       'alan
                                CodeList.Names(3) = MaxCourseCombo.SelectedItem       'sayı
                                CodeList.Names(42) = True
                                FilePut(1, CodeList, recordNo)
                                FileClose(1)

                                RefreshCounters()
                                Exit Sub
                            End If
                        End If
                        recordNo = recordNo + 1
                        isDuplicate = False
                    Loop
                    FileClose(1)

                    ' Reached only when no active record matched the selected name; LoadTeachers
                    ' is then called.
                    LoadTeachers()
                Else
                    MsgBox("Öğretmen seçiniz.")
                End If
            Else
                MsgBox(MessageTexts(4))
            End If
        Else
            MsgBox(MessageTexts(0))
        End If
    End Sub
End Class
