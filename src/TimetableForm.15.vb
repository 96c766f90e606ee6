Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    Public Sub LoadDataFile(tümünden As Boolean, ögretmenden As Boolean)

        ''''verilerin kayıtlı olduğu bin dosyasından verileri tekrar yükle
        Call AppendLog("Veri Dosyası açıldı:" + FilePath)

        FileOpen(1, FilePath, OpenMode.Random, , , 5000)

        FileGet(1, RecordBuffer, 1)

        If RecordBuffer.Names(6) = "False" Then
            Plan.StoredFlag = False
        End If

        If RecordBuffer.Names(6) = "True" Then
            Plan.StoredFlag = True
        End If

        'ögretmenden aktar 4 geçici değişken tutucu
        If RecordBuffer.Names(4) = "OK" Then
            IsPrinting = True
        Else
            IsPrinting = False
            Call CancelDeployment(0, "", tümünden, ögretmenden)
        End If

        If RecordBuffer.Names(5) = "False" Or RecordBuffer.Names(5) = "True" Then
            DefaultSpan = 10000
        Else
            DefaultSpan = Val(RecordBuffer.Names(5))
            If DefaultSpan = 0 Then
                OptionsForm.Instance.SpanOption.Enabled = False
            Else
                OptionsForm.Instance.SpanOption.Enabled = True
            End If
        End If

        FileGet(1, RecordBuffer, 2)

        EntryMask01.Text = RecordBuffer.Names(201)
        EntryMask20.Text = RecordBuffer.Names(202)
        EntryMask02.Text = RecordBuffer.Names(203)
        EntryMask03.Text = RecordBuffer.Names(204)
        EntryMask04.Text = RecordBuffer.Names(205)
        EntryMask05.Text = RecordBuffer.Names(206)
        EntryMask06.Text = RecordBuffer.Names(207)
        EntryMask07.Text = RecordBuffer.Names(208)
        EntryMask08.Text = RecordBuffer.Names(209)
        EntryMask09.Text = RecordBuffer.Names(210)
        EntryMask10.Text = RecordBuffer.Names(211)
        EntryMask11.Text = RecordBuffer.Names(212)
        EntryMask12.Text = RecordBuffer.Names(213)
        EntryMask13.Text = RecordBuffer.Names(214)
        EntryMask14.Text = RecordBuffer.Names(215)
        EntryMask15.Text = RecordBuffer.Names(216)
        EntryMask16.Text = RecordBuffer.Names(217)
        EntryMask17.Text = RecordBuffer.Names(218)
        EntryMask18.Text = RecordBuffer.Names(219)
        EntryMask19.Text = RecordBuffer.Names(220)


        Plan.Initialize()


        Plan.FirstNames(0) = EntryMask01.Text
        Plan.FirstNames(1) = EntryMask02.Text
        Plan.FirstNames(2) = EntryMask04.Text
        Plan.FirstNames(3) = EntryMask06.Text
        Plan.FirstNames(4) = EntryMask08.Text
        Plan.FirstNames(5) = EntryMask10.Text
        Plan.FirstNames(6) = EntryMask12.Text
        Plan.FirstNames(7) = EntryMask14.Text
        Plan.FirstNames(8) = EntryMask16.Text
        Plan.FirstNames(9) = EntryMask18.Text

        Plan.LastNames(0) = EntryMask20.Text
        Plan.LastNames(1) = EntryMask03.Text
        Plan.LastNames(2) = EntryMask05.Text
        Plan.LastNames(3) = EntryMask07.Text
        Plan.LastNames(4) = EntryMask09.Text
        Plan.LastNames(5) = EntryMask11.Text
        Plan.LastNames(6) = EntryMask13.Text
        Plan.LastNames(7) = EntryMask15.Text
        Plan.LastNames(8) = EntryMask17.Text
        Plan.LastNames(9) = EntryMask19.Text
        ''''''
        Plan.ProvinceName = RecordBuffer.Names(0)
        Plan.AddText = RecordBuffer.Names(1)
        Plan.SchoolName = RecordBuffer.Names(2)
        Plan.TeacherName = RecordBuffer.Names(3)
        Plan.DetailText = RecordBuffer.Names(4)

        Plan.ExtraText = RecordBuffer.Names(12)
        Plan.SummaryText = RecordBuffer.Names(13)
        Plan.LayoutVersion = Val(RecordBuffer.Names(42))
        SelectionBox.Text = RecordBuffer.Names(42)
        Select Case RecordBuffer.Names(5)
            Case "0"
                Plan.LevelName = "İlkokul"
                Plan.FirstGrade = 1
            Case "1"
                Plan.LevelName = "Ortaokul"
                Plan.FirstGrade = 5
            Case "2"
                Plan.LevelName = "Lise"
                Plan.FirstGrade = 9
        End Select

        Select Case RecordBuffer.Names(5)
            Case "İlkokul"
                Plan.LevelName = "İlkokul"
                Plan.FirstGrade = 1
            Case "Ortaokul"
                Plan.LevelName = "Ortaokul"
                Plan.FirstGrade = 5
            Case "Lise"
                Plan.LevelName = "Lise"
                Plan.FirstGrade = 9
        End Select


        'sınıf isimlerini combobox'lara yükle
        AssignmentListView.Items.Clear()
        ClassListBox.Items.Clear()
        AreaBox.Items.Clear()
        For i = 0 To 5
            If RecordBuffer.Names(6 + i) <> "False" And RecordBuffer.Names(6 + i) <> "True" And RecordBuffer.Names(6 + i) <> Nothing Then
                ClassListBox.Items.Add(RecordBuffer.Names(6 + i))
                AreaBox.Items.Add(RecordBuffer.Names(6 + i))
                Plan.ClassNames(i) = RecordBuffer.Names(6 + i)
            End If
        Next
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

        LanguageComboBox.SelectedItem = RecordBuffer.Names(5)
        ProvinceBox.Text = RecordBuffer.Names(0)
        AddTextBox.Text = RecordBuffer.Names(1)
        SchoolBox.Text = RecordBuffer.Names(2)
        TeacherNameBox.Text = RecordBuffer.Names(3)
        DetailBox.Text = RecordBuffer.Names(4)
        ExtraTextBox.Text = RecordBuffer.Names(12)
        FileClose(1)

        Call LoadCourses("MenuItem3")
        Call LoadTeacherList()
        Call LoadRecords("MenuItem3")
        '''renkli sınıfları ve yanıp sönen öğretmenleri hatasız tekrar yükle
        For i = 0 To RoomInfo.HourCount
            ButtonGroup(i).BackColor = ColorTranslator.FromOle(QBColor(14))
            SlotButtons(i).BackColor = ColorTranslator.FromOle(QBColor(14))
        Next

        Call LoadAssignments()
        Call LoadTeachers()

        BranchFilterComboBox.SelectedIndex = 0

        Call RefreshSlotList()
        Call FillSlotList("MenuItem3")

        Call LogEvent("program Events Load")

        ''''''Şube listesi içini güncelle
        BranchComboBox2.Items.Clear()
        For i = 0 To Plan.BranchCount - 1
            BranchComboBox2.Items.Add(LessonDays(i).Name)
        Next
        ''''''Düzey listesi içini güncelle
        BranchComboBox.Items.Clear()
        Select Case Plan.LevelName
            Case "İlkokul"
                For i = 0 To Plan.GradeCount - 1
                    Plan.Grades(i).Label = i + 1 & ". Sınıf"
                    Plan.Grades(i).Code = i + 1
                    BranchComboBox.Items.Add(Plan.Grades(i).Label)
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
                For i = 0 To Plan.GradeCount - 1
                    Plan.Grades(i).Label = i + 5 & ". Sınıf"
                    Plan.Grades(i).Code = i + 5
                    BranchComboBox.Items.Add(Plan.Grades(i).Label)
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
                For i = 0 To Plan.GradeCount - 1
                    Plan.Grades(i).Label = i + 9 & ". Sınıf"
                    Plan.Grades(i).Code = i + 9
                    BranchComboBox.Items.Add(Plan.Grades(i).Label)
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
                ScheduleGrid.TextMatrix(0, 2 + i) = LessonDays(i).ShortName
            Next
        End If

        If ByTeacherRadio.Checked = True Then
            For i = 0 To Plan.TeacherCount - 1
                ScheduleGrid.TextMatrix(0, 2 + i) = RoomGrids(i).ShortName
            Next
        End If

        HelpLabel.Text = "Açık Veri Dosyası:  " & FilePath
        HelpLabel.ForeColor = System.Drawing.Color.Green

        ''''''''Öğretmen veya ders tanımlaması unutulmuş mu ilk kez uygulama açılınca kontrol et
        If IsLoaded = True Then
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

        AssignmentProgress.Maximum = CountTotalLessons("şubelerim") ''görülecek maksimum ders saati sayısını belirle

        OverrideCheckBox.Checked = True
        IncludeTeachersCheckBox.Checked = True
        BranchesCheckBox.Checked = True

    End Sub

    Private Sub FillBuffers(tümünden As Boolean, ögretmenden As Boolean, sayfa As String, ders_sayısı1 As Integer)

        Dim by_yedek(Plan.TeacherCount) As NameList
        Dim bs_yedek(Plan.BranchCount) As NameList
        Dim bay_yedek(Plan.AssignedCount) As NameList

        'Tümden kaydet 4 geçici değişken tutucu
        If ögretmenden = False Then
            If tümünden = True Then
                RecordBuffer.Names(4) = ""
            Else
                RecordBuffer.Names(4) = "OK"
            End If
            RecordBuffer.Names(5) = ders_sayısı1
        End If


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

        For i = 0 To Plan.AssignedCount - 1
            bay_yedek(i).Initialize()
            For k = 0 To 499
                bay_yedek(i).Names(k) = ""
            Next
        Next
        ''''''


        ' ''kaydedilecek index no
        For i = 0 To Plan.TeacherCount - 1
            For k = 0 To RoomInfo.HourCount - 1
                by_yedek(i).Names(100 + k) = RoomGrids(i).DailyHours(k)
                by_yedek(i).Names(150 + k) = RoomGrids(i).StartHours(k)
                by_yedek(i).Names(200 + k) = RoomGrids(i).NumberedHours(k)
                by_yedek(i).Names(250 + k) = RoomGrids(i).TotalHours(k)
                by_yedek(i).Names(300 + k) = RoomGrids(i).DistributionShape(k)
                by_yedek(i).Names(400 + k) = RoomGrids(i).PendingHours(k)
            Next
        Next

        For i = 0 To Plan.BranchCount - 1
            For k = 0 To RoomInfo.HourCount - 1
                bs_yedek(i).Names(100 + k) = LessonDays(i).Courses(k)
                bs_yedek(i).Names(150 + k) = LessonDays(i).Teachers(k)
                bs_yedek(i).Names(200 + k) = LessonDays(i).NumberedHours(k)
                bs_yedek(i).Names(250 + k) = LessonDays(i).StartHours(k)
                bs_yedek(i).Names(300 + k) = LessonDays(i).DistributionShape(k)
                bs_yedek(i).Names(350 + k) = LessonDays(i).TotalHours(k)
                bs_yedek(i).Names(400 + k) = LessonDays(i).DailyHours(k)
                bs_yedek(i).Names(450 + k) = LessonDays(i).PendingHours(k)
            Next
        Next

        For i = 0 To Plan.AssignedCount - 1
            For k = 0 To RoomInfo.HourCount - 1
                bay_yedek(i).Names(100 + k) = CellStyles(i).Days(k)
            Next
        Next

    End Sub

    ''''verilerin kayıtlı olduğu bin dosyasına verileri kaydet
    Private Sub SaveDataFile(tümünden As Boolean, ögretmenden As Boolean, sayfa As String, ders_sayısı1 As Integer, ayar As String)

        Dim j As Integer

        FileOpen(1, FilePath, OpenMode.Random, , , 5000)
        FileGet(1, RecordBuffer, 1)

        'Tümden kaydet 4 geçici değişken tutucu
        If ögretmenden = False Then
            If tümünden = True Then
                RecordBuffer.Names(4) = ""
            Else
                RecordBuffer.Names(4) = "OK"
            End If
            RecordBuffer.Names(5) = ders_sayısı1
            RecordBuffer.Names(6) = ayar
            FilePut(1, RecordBuffer, 1)
        End If

        For i = 0 To Plan.TeacherCount - 1
            j = 1
            Do While Not EOF(1)

                FileGet(1, RecordBuffer, j)

                If RecordBuffer.Names(41) = "Öğretmen" And RecordBuffer.Names(42) = "True" Then
                    If RecordBuffer.Names(0) = RoomGrids(i).Name Then

                        For k = 0 To RoomInfo.HourCount - 1
                            RecordBuffer.Names(100 + k) = RoomGrids(i).DailyHours(k)
                            RecordBuffer.Names(150 + k) = RoomGrids(i).StartHours(k)
                            RecordBuffer.Names(200 + k) = RoomGrids(i).NumberedHours(k)
                            RecordBuffer.Names(250 + k) = RoomGrids(i).TotalHours(k)
                            RecordBuffer.Names(300 + k) = RoomGrids(i).DistributionShape(k)
                            RecordBuffer.Names(400 + k) = RoomGrids(i).PendingHours(k)
                        Next
                        FilePut(1, RecordBuffer, j)
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
        Next


        For i = 0 To Plan.BranchCount - 1
            j = 1
            Do While Not EOF(1)

                FileGet(1, RecordBuffer, j)

                If RecordBuffer.Names(41) = "Şube" And RecordBuffer.Names(42) = "True" Then
                    If RecordBuffer.Names(0) = LessonDays(i).Name Then

                        For k = 0 To RoomInfo.HourCount - 1
                            RecordBuffer.Names(100 + k) = LessonDays(i).Courses(k)
                            RecordBuffer.Names(150 + k) = LessonDays(i).Teachers(k)
                            RecordBuffer.Names(200 + k) = LessonDays(i).NumberedHours(k)
                            RecordBuffer.Names(250 + k) = LessonDays(i).StartHours(k)
                            RecordBuffer.Names(300 + k) = LessonDays(i).DistributionShape(k)
                            RecordBuffer.Names(350 + k) = LessonDays(i).TotalHours(k)
                            RecordBuffer.Names(400 + k) = LessonDays(i).DailyHours(k)
                            RecordBuffer.Names(450 + k) = LessonDays(i).PendingHours(k)
                        Next
                        FilePut(1, RecordBuffer, j)
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
        Next

        For i = 0 To Plan.AssignedCount - 1
            j = 1
            Do While Not EOF(1)

                FileGet(1, RecordBuffer, j)

                If RecordBuffer.Names(41) = "Atanan" And RecordBuffer.Names(42) = "True" Then
                    If RecordBuffer.Names(0) = CellStyles(i).Name Then

                        For k = 0 To RoomInfo.HourCount - 1
                            RecordBuffer.Names(100 + k) = CellStyles(i).Days(k)

                        Next
                        FilePut(1, RecordBuffer, j)
                        Exit Do
                    End If
                End If
                j = j + 1
            Loop
        Next

        FileClose(1)

    End Sub


    'boş kalan saat varsa true döndür
    Public Function HasEmptyHours() As Boolean

        HasEmptyHours = False

        Dim Sayıcı As Integer = 0

        For i = 0 To Plan.BranchCount - 1
            For j = 0 To RoomInfo.HourCount - 1
                If j <> 7 And j <> 15 And j <> 23 And j <> 31 And j <> 49 Then
                    If LessonDays(i).NumberedHours(j) = "" Then
                        HasEmptyHours = True
                        Sayıcı = Sayıcı + 1
                    End If
                End If
            Next
        Next

        MsgBox("Bir sorun oluştu ve toplamda " & Sayıcı & " saat boş kaldı. Uygulamayı kapatıp, sıfırlama işlemi yaptıktan sonra dağıtımı baştan yapmanız önerilir.")

        Return (HasEmptyHours)

    End Function

    Private Sub ResetAndRefresh()
        AssignmentList.Items.Clear()
        Call LoadAssignments()
        Call LoadTeachers()
        Call LogEvent("Command19")
        Call RefreshTotals()
    End Sub

    Private Sub RefreshCounters()
        Call LoadTeachers()
        Call RefreshTotals()
    End Sub

    Private Sub OnSubjectCountChanged()
        Call LoadCourses("ders_sayısı_değişti")
        Call LogEvent("Command17")
        Call RefreshTotals()
        Call RefreshSummary()
    End Sub

    Private Sub OnBranchCountChanged()
        Call LoadRecords("şube_sayısı_değişti")
        Call LogEvent("şube_sayısı_değişti")
        Call RefreshTotals()
    End Sub

    Private Sub RefreshTotals()
        AssignmentProgress.Maximum = CountTotalLessons("girdi_değişti_asd_12")
        AssignedCountLabel.Text = CountTotalLessons("girdi_değişti_asd_13")
    End Sub

    Public Sub AppendLog(mesaj As String)
        LastLog.Text = vbCrLf & mesaj
        StatusText += LastLog.Text
    End Sub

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
                    FileGet(1, RecordBuffer, kayıtNo)
                    If RecordBuffer.Names(41) = "Atanan" And RecordBuffer.Names(42) = "True" Then
                        If RecordBuffer.Names(0) = aday Then Continue Do
                    End If
                    kayıtNo = kayıtNo + 1
                End While
                kod = aday
                Exit Do
            Loop
        End If
        Return kod
    End Function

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
