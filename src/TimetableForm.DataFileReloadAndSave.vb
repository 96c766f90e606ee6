Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the data file at FilePath with the same record layout as the path overload, using
    ''' the shared CodeList buffer: record 1 for status, record 2 for headers, masks, class names
    ''' and weekly limit. It does no version check or migration and passes its two Booleans to
    ''' CancelDeployment. Unlike the path overload, teacher-mode grid headings use
    ''' Teachers(i).Teacher, and OverrideCheckBox is checked at the end.
    ''' </summary>
    Public Sub LoadDataFile(tümünden As Boolean, ögretmenden As Boolean)

        ''''verilerin kayıtlı olduğu bin dosyasından verileri tekrar yükle
        Call AppendLog("Veri Dosyası açıldı:" + FilePath)

        ' Random access with 5000-byte records; this must match the record length the file was
        ' written with, or FileGet would misread the record boundaries.
        FileOpen(1, FilePath, OpenMode.Random, , , 5000)

        FileGet(1, CodeList, 1)

        If CodeList.Names(6) = "False" Then
            Plan.HasSavedDistribution = False
        End If

        If CodeList.Names(6) = "True" Then
            Plan.HasSavedDistribution = True
        End If

        'ögretmenden aktar 4 geçici değişken tutucu
        If CodeList.Names(4) = "OK" Then
            IsDistributed = True
        Else
            IsDistributed = False
            Call CancelDeployment(0, "", tümünden, ögretmenden)
        End If

        ' The Boolean texts give the 10000 placeholder. Otherwise Val's Double result is narrowed
        ' implicitly into BestConflictScore: "12" gives 12 and enables SpanControl, and "0"
        ' disables it.
        If CodeList.Names(5) = "False" Or CodeList.Names(5) = "True" Then
            BestConflictScore = 10000
        Else
            BestConflictScore = Val(CodeList.Names(5))
            If BestConflictScore = 0 Then
                TimetableForm.Instance.SpanControl.Enabled = False
            Else
                TimetableForm.Instance.SpanControl.Enabled = True
            End If
        End If

        ' Record 2 replaces record 1 in CodeList here, so every later Names index refers to the
        ' header record.
        FileGet(1, CodeList, 2)

        EntryMask01.Text = CodeList.Names(201)
        EntryMask20.Text = CodeList.Names(202)
        EntryMask02.Text = CodeList.Names(203)
        EntryMask03.Text = CodeList.Names(204)
        EntryMask04.Text = CodeList.Names(205)
        EntryMask05.Text = CodeList.Names(206)
        EntryMask06.Text = CodeList.Names(207)
        EntryMask07.Text = CodeList.Names(208)
        EntryMask08.Text = CodeList.Names(209)
        EntryMask09.Text = CodeList.Names(210)
        EntryMask10.Text = CodeList.Names(211)
        EntryMask11.Text = CodeList.Names(212)
        EntryMask12.Text = CodeList.Names(213)
        EntryMask13.Text = CodeList.Names(214)
        EntryMask14.Text = CodeList.Names(215)
        EntryMask15.Text = CodeList.Names(216)
        EntryMask16.Text = CodeList.Names(217)
        EntryMask17.Text = CodeList.Names(218)
        EntryMask18.Text = CodeList.Names(219)
        EntryMask19.Text = CodeList.Names(220)


        ' Plan is cleared between filling the masks and copying them, so Lines(n) ends up as
        ' Names(201 + 2n) and AltLines(n) as Names(202 + 2n).
        Plan.Initialize()


        Plan.Lines(0) = EntryMask01.Text
        Plan.Lines(1) = EntryMask02.Text
        Plan.Lines(2) = EntryMask04.Text
        Plan.Lines(3) = EntryMask06.Text
        Plan.Lines(4) = EntryMask08.Text
        Plan.Lines(5) = EntryMask10.Text
        Plan.Lines(6) = EntryMask12.Text
        Plan.Lines(7) = EntryMask14.Text
        Plan.Lines(8) = EntryMask16.Text
        Plan.Lines(9) = EntryMask18.Text

        Plan.AltLines(0) = EntryMask20.Text
        Plan.AltLines(1) = EntryMask03.Text
        Plan.AltLines(2) = EntryMask05.Text
        Plan.AltLines(3) = EntryMask07.Text
        Plan.AltLines(4) = EntryMask09.Text
        Plan.AltLines(5) = EntryMask11.Text
        Plan.AltLines(6) = EntryMask13.Text
        Plan.AltLines(7) = EntryMask15.Text
        Plan.AltLines(8) = EntryMask17.Text
        Plan.AltLines(9) = EntryMask19.Text
        ''''''
        Plan.Subtitle = CodeList.Names(0)
        Plan.Footer = CodeList.Names(1)
        Plan.Header = CodeList.Names(2)
        Plan.Caption = CodeList.Names(3)
        Plan.Notes = CodeList.Names(4)

        Plan.Title = CodeList.Names(12)
        Plan.Place = CodeList.Names(13)
        Plan.MaxLoad = Val(CodeList.Names(42))
        SelectionBox.Text = CodeList.Names(42)
        ' Either select may set the level, from a digit code "0"/"1"/"2" or from a level name.
        ' Each maps to first grade 1, 5 or 9. Any other text leaves the values from
        ' Plan.Initialize.
        Select Case CodeList.Names(5)
            Case "0"
                Plan.Footnote = "İlkokul"
                Plan.Version = 1
            Case "1"
                Plan.Footnote = "Ortaokul"
                Plan.Version = 5
            Case "2"
                Plan.Footnote = "Lise"
                Plan.Version = 9
        End Select

        Select Case CodeList.Names(5)
            Case "İlkokul"
                Plan.Footnote = "İlkokul"
                Plan.Version = 1
            Case "Ortaokul"
                Plan.Footnote = "Ortaokul"
                Plan.Version = 5
            Case "Lise"
                Plan.Footnote = "Lise"
                Plan.Version = 9
        End Select


        'sınıf isimlerini combobox'lara yükle
        AssignmentListView.Items.Clear()
        ClassListBox.Items.Clear()
        AreaBox.Items.Clear()
        ' Class name slots 6 to 11. Placeholder Booleans and empty texts are skipped, while
        ' Headers keeps the slot position of each name it stores.
        For i = 0 To 5
            If CodeList.Names(6 + i) <> "False" And CodeList.Names(6 + i) <> "True" And CodeList.Names(6 + i) <> Nothing Then
                ClassListBox.Items.Add(CodeList.Names(6 + i))
                AreaBox.Items.Add(CodeList.Names(6 + i))
                Plan.Headers(i) = CodeList.Names(6 + i)
            End If
        Next
        ' Same button rule as the path overload with the tests inverted: fewer than two names
        ' disables ActionButton032, and ActionButton042 then depends on having at least one.
        If ClassListBox.Items.Count < 2 Then
            ActionButton032.Enabled = False
            If ClassListBox.Items.Count < 1 Then
                ActionButton042.Enabled = False
            Else
                ActionButton042.Enabled = True
            End If
        Else
            ActionButton032.Enabled = True
        End If

        LanguageComboBox.SelectedItem = CodeList.Names(5)
        ProvinceBox.Text = CodeList.Names(0)
        AddTextBox.Text = CodeList.Names(1)
        SchoolBox.Text = CodeList.Names(2)
        TeacherNameBox.Text = CodeList.Names(3)
        DetailBox.Text = CodeList.Names(4)
        ExtraTextBox.Text = CodeList.Names(12)
        ' The file is closed before the loaders below run.
        FileClose(1)

        Call LoadCourses("MenuItem3")
        Call LoadTeacherList()
        Call LoadRecords("MenuItem3")
        '''renkli sınıfları ve yanıp sönen öğretmenleri hatasız tekrar yükle
        For i = 1 To Week.Count
            ButtonGroup(i).BackColor = ColorTranslator.FromOle(QBColor(14))
            SlotButtons(i).BackColor = ColorTranslator.FromOle(QBColor(14))
        Next

        Call LoadAssignments()
        Call LoadTeachers()

        BranchFilterComboBox.SelectedIndex = 0

        Call RefreshSlotList()
        Call FillSlotList("MenuItem3")

        Call ShowUnderfilledWarnings("program Events Load")

        ''''''Şube listesi içini güncelle
        BranchComboBox2.Items.Clear()
        For i = 0 To Plan.BranchCount - 1
            BranchComboBox2.Items.Add(Branches(i).Title)
        Next
        ''''''Düzey listesi içini güncelle
        BranchComboBox.Items.Clear()
        ' Because & binds more loosely than +, i + 1 & ". Sınıf" adds first: i = 0 gives "1.
        ' Sınıf". Code receives the bare number, converted to the field's type.
        Select Case Plan.Footnote
            Case "İlkokul"
                For i = 0 To Plan.Rows - 1
                    Plan.Grades(i).Name = i + 1 & ". Sınıf"
                    Plan.Grades(i).Code = i + 1
                    BranchComboBox.Items.Add(Plan.Grades(i).Name)
                Next
                '''''Hds listesini düzenle
                Dim labels_indexs() As String = {"HDS_1.Sınıf", "HDS_2.Sınıf", "HDS_3.Sınıf", "HDS_4.Sınıf", "Dağılım_Şekli_1.Sınıf", "Dağılım_Şekli_2.Sınıf", "Dağılım_Şekli_3.Sınıf", "Dağılım_Şekli_4.Sınıf"}
                For i = 0 To 7
                    AssignmentList2.Columns(4 + i).Text = labels_indexs(i)
                Next
                ''ögretmen_girme_haftalik_ders_dağılımı'yla uyumlu girdi ayarı
                ActionsGroup.Text = "1. Sınıflar için"
                Grade2Group.Text = "2. Sınıflar için"
                Grade3Group.Text = "3. Sınıflar için"
                DetailsGroup.Text = "4. Sınıflar için"
            Case "Ortaokul"
                For i = 0 To Plan.Rows - 1
                    Plan.Grades(i).Name = i + 5 & ". Sınıf"
                    Plan.Grades(i).Code = i + 5
                    BranchComboBox.Items.Add(Plan.Grades(i).Name)
                Next
                '''''Hds listesini düzenle
                Dim labels_indexs() As String = {"HDS_5.Sınıf", "HDS_6.Sınıf", "HDS_7.Sınıf", "HDS_8.Sınıf", "Dağılım_Şekli_5.Sınıf", "Dağılım_Şekli_6.Sınıf", "Dağılım_Şekli_7.Sınıf", "Dağılım_Şekli_8.Sınıf"}
                For i = 0 To 7
                    AssignmentList2.Columns(4 + i).Text = labels_indexs(i)
                Next
                ''ögretmen_girme_haftalik_ders_dağılımı'yla uyumlu girdi ayarı
                ActionsGroup.Text = "5. Sınıflar için"
                Grade2Group.Text = "6. Sınıflar için"
                Grade3Group.Text = "7. Sınıflar için"
                DetailsGroup.Text = "8. Sınıflar için"
            Case "Lise"
                For i = 0 To Plan.Rows - 1
                    Plan.Grades(i).Name = i + 9 & ". Sınıf"
                    Plan.Grades(i).Code = i + 9
                    BranchComboBox.Items.Add(Plan.Grades(i).Name)
                Next
                '''''Hds listesini düzenle
                Dim labels_indexs() As String = {"HDS_9.Sınıf", "HDS_10.Sınıf", "HDS_11.Sınıf", "HDS_12.Sınıf", "Dağılım_Şekli_9.Sınıf", "Dağılım_Şekli_10.Sınıf", "Dağılım_Şekli_11.Sınıf", "Dağılım_Şekli_12.Sınıf"}
                For i = 0 To 7
                    AssignmentList2.Columns(4 + i).Text = labels_indexs(i)
                Next
                ''ögretmen_girme_haftalik_ders_dağılımı'yla uyumlu girdi ayarı
                ActionsGroup.Text = "9. Sınıflar için"
                Grade2Group.Text = "10. Sınıflar için"
                Grade3Group.Text = "11. Sınıflar için"
                DetailsGroup.Text = "12. Sınıflar için"
        End Select

        Call RefreshSlotList()

        ''''''Grid başlıkları
        If BranchColumnRadio.Checked = True Then
            For i = 0 To Plan.BranchCount - 1
                ScheduleGrid.TextMatrix(0, 2 + i) = Branches(i).Subject
            Next
        End If

        If ByTeacherRadio.Checked = True Then
            For i = 0 To Plan.TeacherCount - 1
                ScheduleGrid.TextMatrix(0, 2 + i) = Teachers(i).Teacher
            Next
        End If

        HelpLabel.Text = "Açık Veri Dosyası:  " & FilePath
        HelpLabel.ForeColor = System.Drawing.Color.Green

        ''''''''Öğretmen veya ders tanımlaması unutulmuş mu ilk kez uygulama açılınca kontrol et
        If IsLoaded = True Then
            ' With IsLoaded set, each empty category gets its own message, up to three in a row.
            If Plan.TeacherCount = 0 Then
                MsgBox("Kayıtlı öğretmen bulunmamaktadır. Ögretmenler sekmesinden öğretmen ekleyebilirsiniz.")
            End If
            If Plan.CourseCount = 0 Then
                MsgBox("Kayıtlı ders bulunmamaktadır. Dersler sekmesinden ders ekleyebilirsiniz.")
            End If
            If Plan.BranchCount = 0 Then
                MsgBox("Kayıtlı şube bulunmamaktadır. Şubeler sekmesinden şube ekleyebilirsiniz.")
            End If
        End If

        ' CountTotalLessons with the "şubelerim" tag sets how far AssignmentProgress can go.
        AssignmentProgress.Maximum = CountTotalLessons("şubelerim") ''görülecek maksimum ders saati sayısını belirle

        OverrideCheckBox.Checked = True
        IncludeTeachersCheckBox.Checked = True
        BranchesCheckBox.Checked = True

    End Sub

    ''' <summary>
    ''' Builds three local NameList arrays, for teachers, branches and assignments. They use the
    ''' same slot layout that SaveDataFile writes into records: each weekly field has its own
    ''' 50-slot block starting at 100, so Teachers(i).Codes(3) goes to slot 153. The status slots 4
    ''' and 5 of CodeList change in memory only; nothing here writes to the file.
    ''' </summary>
    Private Sub FillBuffers(tümünden As Boolean, ögretmenden As Boolean, sayfa As String, ders_sayısı1 As Integer)

        ' VB array bounds are upper indices, so each array has one element more than its count;
        ' the loops below fill only indices 0 to count - 1.
        Dim by_yedek(Plan.TeacherCount) As NameList
        Dim bs_yedek(Plan.BranchCount) As NameList
        Dim bay_yedek(Plan.AssignmentCount) As NameList

        'Tümden kaydet 4 geçici değişken tutucu
        If ögretmenden = False Then
            If tümünden = True Then
                CodeList.Names(4) = ""
            Else
                CodeList.Names(4) = "OK"
            End If
            CodeList.Names(5) = ders_sayısı1
        End If


        ' All 500 slots start as "", so a slot with no weekly value reads as an empty string.
        For i = 0 To Plan.TeacherCount - 1
            by_yedek(i).Initialize()
            For k = 0 To 499
                by_yedek(i).Names(k) = ""
            Next
        Next

        For i = 0 To Plan.BranchCount - 1
            bs_yedek(i).Initialize()
            For k = 0 To 499
                bs_yedek(i).Names(k) = ""
            Next
        Next

        For i = 0 To Plan.AssignmentCount - 1
            bay_yedek(i).Initialize()
            For k = 0 To 499
                bay_yedek(i).Names(k) = ""
            Next
        Next
        ''''''


        ' ''kaydedilecek index no
        For i = 0 To Plan.TeacherCount - 1
            ' Each block is 50 slots wide, so Week.Count must stay at or below 50 to keep blocks
            ' from overlapping. The branch block at 450 reaches the last slot, 499, when k is 49.
            ' Teacher buffers leave the 350 block empty.
            For k = 0 To Week.Count - 1
                by_yedek(i).Names(100 + k) = Teachers(i).Names(k)
                by_yedek(i).Names(150 + k) = Teachers(i).Codes(k)
                by_yedek(i).Names(200 + k) = Teachers(i).Labels(k)
                by_yedek(i).Names(250 + k) = Teachers(i).Texts(k)
                by_yedek(i).Names(300 + k) = Teachers(i).Marks(k)
                by_yedek(i).Names(400 + k) = Teachers(i).Counts(k)
            Next
        Next

        For i = 0 To Plan.BranchCount - 1
            For k = 0 To Week.Count - 1
                bs_yedek(i).Names(100 + k) = Branches(i).Labels(k)
                bs_yedek(i).Names(150 + k) = Branches(i).Texts(k)
                bs_yedek(i).Names(200 + k) = Branches(i).Names(k)
                bs_yedek(i).Names(250 + k) = Branches(i).Codes(k)
                bs_yedek(i).Names(300 + k) = Branches(i).Marks(k)
                bs_yedek(i).Names(350 + k) = Branches(i).Locks(k)
                bs_yedek(i).Names(400 + k) = Branches(i).Weights(k)
                bs_yedek(i).Names(450 + k) = Branches(i).Hours(k)
            Next
        Next

        For i = 0 To Plan.AssignmentCount - 1
            For k = 0 To Week.Count - 1
                bay_yedek(i).Names(100 + k) = Assignments(i).Marks(k)
            Next
        Next

    End Sub

    ''''verilerin kayıtlı olduğu bin dosyasına verileri kaydet
    Private Sub SaveDataFile(tümünden As Boolean, ögretmenden As Boolean, sayfa As String, ders_sayısı1 As Integer, ayar As String)

        Dim j As Integer

        FileOpen(1, FilePath, OpenMode.Random, , , 5000)
        FileGet(1, CodeList, 1)

        'Tümden kaydet 4 geçici değişken tutucu
        If ögretmenden = False Then
            If tümünden = True Then
                CodeList.Names(4) = ""
            Else
                CodeList.Names(4) = "OK"
            End If
            CodeList.Names(5) = ders_sayısı1
            CodeList.Names(6) = ayar
            FilePut(1, CodeList, 1)
        End If

        ' For every teacher the scan restarts at record 1, because Seek resets the position EOF
        ' checks. Records are read in order until the first one with "Öğretmen" in slot 41, "True"
        ' in slot 42 and slot 0 equal to the teacher's Subject. That record is overwritten at the
        ' same position j and the scan stops, so n teachers over m records take up to n × m reads.
        For i = 0 To Plan.TeacherCount - 1
            j = 1
            Seek(1, 1)
            Do While Not EOF(1)

                FileGet(1, CodeList, j)

                If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "True" Then
                    If CodeList.Names(0) = Teachers(i).Subject Then

                        For k = 0 To Week.Count - 1
                            CodeList.Names(100 + k) = Teachers(i).Names(k)
                            CodeList.Names(150 + k) = Teachers(i).Codes(k)
                            CodeList.Names(200 + k) = Teachers(i).Labels(k)
                            CodeList.Names(250 + k) = Teachers(i).Texts(k)
                            CodeList.Names(300 + k) = Teachers(i).Marks(k)
                            CodeList.Names(400 + k) = Teachers(i).Counts(k)
                        Next
                        FilePut(1, CodeList, j)
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
        Next


        ' Branch records are matched the same way, by the "Şube" tag and Title, and receive all
        ' eight weekly blocks from 100 to 450.
        For i = 0 To Plan.BranchCount - 1
            j = 1
            Seek(1, 1)
            Do While Not EOF(1)

                FileGet(1, CodeList, j)

                If CodeList.Names(41) = "Şube" And CodeList.Names(42) = "True" Then
                    If CodeList.Names(0) = Branches(i).Title Then

                        For k = 0 To Week.Count - 1
                            CodeList.Names(100 + k) = Branches(i).Labels(k)
                            CodeList.Names(150 + k) = Branches(i).Texts(k)
                            CodeList.Names(200 + k) = Branches(i).Names(k)
                            CodeList.Names(250 + k) = Branches(i).Codes(k)
                            CodeList.Names(300 + k) = Branches(i).Marks(k)
                            CodeList.Names(350 + k) = Branches(i).Locks(k)
                            CodeList.Names(400 + k) = Branches(i).Weights(k)
                            CodeList.Names(450 + k) = Branches(i).Hours(k)
                        Next
                        FilePut(1, CodeList, j)
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
        Next

        ' Assignment records match on "Atanan" and Title and receive only the Marks block at 100.
        For i = 0 To Plan.AssignmentCount - 1
            j = 1
            Seek(1, 1)
            Do While Not EOF(1)

                FileGet(1, CodeList, j)

                If CodeList.Names(41) = "Atanan" And CodeList.Names(42) = "True" Then
                    If CodeList.Names(0) = Assignments(i).Title Then

                        For k = 0 To Week.Count - 1
                            CodeList.Names(100 + k) = Assignments(i).Marks(k)

                        Next
                        FilePut(1, CodeList, j)
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
        Next

        ' The file stays open through all three scans and is closed once at the end.
        FileClose(1)

    End Sub


    'boş kalan saat varsa true döndür
    Public Function HasEmptyHours() As Boolean

        HasEmptyHours = False

        Dim Sayıcı As Integer = 0

        For i = 0 To Plan.BranchCount - 1
            For j = 0 To Week.Count - 1
                If j <> 7 And j <> 15 And j <> 23 And j <> 31 And j <> 49 Then
                    If Branches(i).Names(j) = "" Then
                        HasEmptyHours = True
                        Sayıcı = Sayıcı + 1
                    End If
                End If
            Next
        Next

        ' A single summary message shows the total count, only when at least one empty slot was
        ' found.
        If HasEmptyHours Then MsgBox("Bir sorun oluştu ve toplamda " & Sayıcı & " saat boş kaldı. Uygulamayı kapatıp, sıfırlama işlemi yaptıktan sonra dağıtımı baştan yapmanız önerilir.")

        Return (HasEmptyHours)

    End Function

    ''' <summary>
    ''' Clears AssignmentList, then reruns the assignment and teacher loaders, the underfilled
    ''' warnings and the totals, in that order.
    ''' </summary>
    Private Sub ResetAndRefresh()
        AssignmentList.Items.Clear()
        Call LoadAssignments()
        Call LoadTeachers()
        Call ShowUnderfilledWarnings("Command19")
        Call RefreshTotals()
    End Sub

    Private Sub RefreshCounters()
        Call LoadTeachers()
        Call RefreshTotals()
    End Sub

    ''' <summary>
    ''' Reloads courses before the warnings and totals, so both are computed from the new course
    ''' count.
    ''' </summary>
    Private Sub OnSubjectCountChanged()
        Call LoadCourses("ders_sayısı_değişti")
        Call ShowUnderfilledWarnings("Command17")
        Call RefreshTotals()
        Call RefreshSummary()
    End Sub

    ''' <summary>
    ''' Reloads branch records and returns the branch filter to its first entry before warnings and
    ''' totals are recomputed.
    ''' </summary>
    Private Sub OnBranchCountChanged()
        Call LoadRecords("şube_sayısı_değişti")
        BranchFilterComboBox.SelectedIndex = 0
        Call ShowUnderfilledWarnings("şube_sayısı_değişti")
        Call RefreshTotals()
    End Sub

    ''' <summary>
    ''' Both values come from CountTotalLessons with different tag arguments: one sets the progress
    ''' bar's maximum and the other the label text.
    ''' </summary>
    Private Sub RefreshTotals()
        AssignmentProgress.Maximum = CountTotalLessons("girdi_değişti_asd_12")
        AssignedCountLabel.Text = CountTotalLessons("girdi_değişti_asd_13")
    End Sub

    ''' <summary>
    ''' Each message is prefixed with a line break, so LogText grows one message per line; LastLog
    ''' keeps only the most recent one.
    ''' </summary>
    Public Sub AppendLog(mesaj As String)
        LastLog.Message = vbCrLf & mesaj
        LogText += LastLog.Message
    End Sub

    ''' <summary>
    ''' For tür 1, draws ten-letter codes until one differs from slot 0 of every record tagged
    ''' "Atanan" with "True" in slot 42; any other tür returns Nothing. Each letter is Chr(CInt(65 +
    ''' Rnd() * 25)). Since Rnd lies in [0, 1), the rounded value runs from 65 to 90, the capitals A
    ''' to Z. File 1 must already be open, and reading records overwrites CodeList.
    ''' </summary>
    Public Function GenerateUniqueCode(tür As Short) As String
        Dim kod As String = Nothing
        If tür = 1 Then
            Do
                Randomize()
                Dim aday As String = ""
                Dim kayıtNo As Short
                For n As Short = 1 To 10
                    aday &= Chr(CInt(65 + Rnd() * 25))
                Next
                kayıtNo = 1
                While Not EOF(1)
                    FileGet(1, CodeList, kayıtNo)
                    If CodeList.Names(41) = "Atanan" And CodeList.Names(42) = "True" Then
                        ' A collision jumps back to the top of the Do loop, which builds a new
                        ' candidate and restarts the record number at 1.
                        If CodeList.Names(0) = aday Then Continue Do
                    End If
                    kayıtNo = kayıtNo + 1
                End While
                kod = aday
                Exit Do
            Loop
        End If
        Return kod
    End Function

    ''' <summary>
    ''' Builds the same ten capital letters as GenerateUniqueCode without checking the file; returns
    ''' Nothing unless tür is 1.
    ''' </summary>
    Public Function GenerateRandomCode(tür As Short) As String
        Dim kod As String = Nothing
        If tür = 1 Then
            Randomize()
            Dim aday As String = ""
            For n As Short = 1 To 10
                aday &= Chr(CInt(65 + Rnd() * 25))
            Next
            kod = aday
        End If
        Return kod
    End Function

End Class
