Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    Private Sub AddScheduleEntry2(ByVal mdlk As Integer, ByVal dny As String, ByVal brms As Short, ByVal snf As Short, _
                                  ByVal ogr As String, ByVal ogr_no As Short, ByVal cktgkak As Short, ByVal dh As Short, _
                                  ByVal ph As Short, ByVal prh As Short, ByVal sh As Short, ByVal jh As Short, ByVal cmh As Short, _
                                  ByVal pzh As Short, ByVal cth As Short, ByVal cah As Short, ByVal pzr As Boolean, _
                                  ByVal pts As Boolean, ByVal sl As Boolean, ByVal ctsi As Boolean, ByVal cmrt As Boolean, ByVal prsb As Boolean, ByVal cum As Boolean, ByVal cts As Boolean, ByVal pzr_sbh As Boolean, ByVal pts_sbh As Boolean, ByVal ekle_kntrl As String)
        Dim kntrl As Integer
        Dim k As Boolean = False
        For kntrl = 0 To ScheduleData.CurrentPeriodIndex - 1
            If ekle_kntrl = "sube" Then
                If ScheduleData.TimeSlotCache(kntrl).BranchName = dny Then
                    If ScheduleData.TimeSlotCache(kntrl).TeacherName = ogr Then
                        If ScheduleData.TimeSlotCache(kntrl).TeacherNo = ogr_no Then
                            k = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
            If ekle_kntrl = "ogretmen" Then
                If ScheduleData.TimeSlotCache(kntrl).TeacherName = ogr Then
                    If ScheduleData.TimeSlotCache(kntrl).TeacherNo = ogr_no Then
                        k = True
                        Exit Sub
                    End If
                End If
            End If
        Next kntrl
        ScheduleData.CurrentPeriodIndex = ScheduleData.CurrentPeriodIndex + 1
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Initialize()
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Index = ScheduleData.CurrentPeriodIndex - 1
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).BranchName = dny
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Unit = brms
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).ClassLevel = snf
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).TeacherName = ogr
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).TeacherNo = ogr_no
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).ModuleNo = mdlk
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).EntryKind = ekle_kntrl
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(0) = cktgkak
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(1) = dh
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(2) = ph
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(3) = prh
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(4) = sh
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(5) = jh
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(6) = cmh
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(7) = pzh
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(8) = cth
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Hours(9) = cah
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(0) = pzr
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(1) = pts
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(2) = sl
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(3) = ctsi
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(4) = cmrt
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(5) = prsb
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(6) = cum
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(7) = cts
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(8) = pzr_sbh
        ScheduleData.TimeSlotCache(ScheduleData.CurrentPeriodIndex - 1).Days(9) = pts_sbh
    End Sub

    Private Sub MigrateFrom1976()
        ScheduleData.Header.Names(40) = Application.ProductVersion
        ScheduleData.Header.Names(42) = CStr(7)
        ScheduleData.Plan.WeeklyLessonCount = 7
        SelectMatchingItem(SelectionBox, "7")
        FilePut(1, ScheduleData.Header, 2)
    End Sub

    Private Sub MigrateFrom2123()
        Dim flags As FlagTable
        flags.Initialize()
        ScheduleData.Header.Names(40) = Application.ProductVersion
        ScheduleData.Header.Names(42) = CStr(7)
        ScheduleData.Plan.WeeklyLessonCount = 7
        SelectMatchingItem(SelectionBox, "7")
        FilePut(1, ScheduleData.Header, 2)
        Dim subeNo As Short
        For subeNo = 0 To ScheduleData.Plan.BranchCount - 1
            SaveBranchWeights(ScheduleData.LessonDays(subeNo).Name, flags)
        Next subeNo
    End Sub

    Public Sub LoadDataFile(ByVal path As String, ByVal confirm As Boolean, ByVal notify As Boolean)
        ScheduleData.FilePath = path
        Me.Text = "Bridarix Schedule Maker"
        ResetForm()
        AppendLog("Veri Dosyası açıldı:" & ScheduleData.FilePath)
        FileOpen(1, ScheduleData.FilePath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)

        Dim dosya_surumu As String
        Dim qwer As Integer
        Dim guncelleme_gerek_var_mi As Boolean

        FileGet(1, ScheduleData.Header, 1)

        If ScheduleData.Header.Names(6) = "False" Then ScheduleData.Plan.OptionFlag = False
        If ScheduleData.Header.Names(6) = "True" Then ScheduleData.Plan.OptionFlag = True
        If ScheduleData.Header.Names(4) = "OK" Then
            ScheduleData.IsPrinting = True
        Else
            ScheduleData.IsPrinting = False
            CancelDeployment(0, "", confirm, notify)
        End If
        If ScheduleData.Header.Names(5) = "False" Or ScheduleData.Header.Names(5) = "True" Then
            ScheduleData.DefaultSpan = 10000
        Else
            ScheduleData.DefaultSpan = CShort(Val(ScheduleData.Header.Names(5)))
            If ScheduleData.DefaultSpan = 0 Then
                OptionsForm.Instance.SpanControl.Enabled = False
            Else
                OptionsForm.Instance.SpanControl.Enabled = True
            End If
        End If

        FileGet(1, ScheduleData.Header, 2)

        EntryMask01.Text = ScheduleData.Header.Names(201)
        EntryMask20.Text = ScheduleData.Header.Names(202)
        EntryMask02.Text = ScheduleData.Header.Names(203)
        EntryMask03.Text = ScheduleData.Header.Names(204)
        EntryMask04.Text = ScheduleData.Header.Names(205)
        EntryMask05.Text = ScheduleData.Header.Names(206)
        EntryMask06.Text = ScheduleData.Header.Names(207)
        EntryMask07.Text = ScheduleData.Header.Names(208)
        EntryMask08.Text = ScheduleData.Header.Names(209)
        EntryMask09.Text = ScheduleData.Header.Names(210)
        EntryMask10.Text = ScheduleData.Header.Names(211)
        EntryMask11.Text = ScheduleData.Header.Names(212)
        EntryMask12.Text = ScheduleData.Header.Names(213)
        EntryMask13.Text = ScheduleData.Header.Names(214)
        EntryMask14.Text = ScheduleData.Header.Names(215)
        EntryMask15.Text = ScheduleData.Header.Names(216)
        EntryMask16.Text = ScheduleData.Header.Names(217)
        EntryMask17.Text = ScheduleData.Header.Names(218)
        EntryMask18.Text = ScheduleData.Header.Names(219)
        EntryMask19.Text = ScheduleData.Header.Names(220)

        ScheduleData.Plan.Initialize()
        ScheduleData.Plan.StartTimes(0) = EntryMask01.Text
        ScheduleData.Plan.StartTimes(1) = EntryMask02.Text
        ScheduleData.Plan.StartTimes(2) = EntryMask04.Text
        ScheduleData.Plan.StartTimes(3) = EntryMask06.Text
        ScheduleData.Plan.StartTimes(4) = EntryMask08.Text
        ScheduleData.Plan.StartTimes(5) = EntryMask10.Text
        ScheduleData.Plan.StartTimes(6) = EntryMask12.Text
        ScheduleData.Plan.StartTimes(7) = EntryMask14.Text
        ScheduleData.Plan.StartTimes(8) = EntryMask16.Text
        ScheduleData.Plan.StartTimes(9) = EntryMask18.Text

        ScheduleData.Plan.EndTimes(0) = EntryMask20.Text
        ScheduleData.Plan.EndTimes(1) = EntryMask03.Text
        ScheduleData.Plan.EndTimes(2) = EntryMask05.Text
        ScheduleData.Plan.EndTimes(3) = EntryMask07.Text
        ScheduleData.Plan.EndTimes(4) = EntryMask09.Text
        ScheduleData.Plan.EndTimes(5) = EntryMask11.Text
        ScheduleData.Plan.EndTimes(6) = EntryMask13.Text
        ScheduleData.Plan.EndTimes(7) = EntryMask15.Text
        ScheduleData.Plan.EndTimes(8) = EntryMask17.Text
        ScheduleData.Plan.EndTimes(9) = EntryMask19.Text

        ScheduleData.Plan.Province = ScheduleData.Header.Names(0)
        ScheduleData.Plan.Address = ScheduleData.Header.Names(1)
        ScheduleData.Plan.SchoolName = ScheduleData.Header.Names(2)
        ScheduleData.Plan.ManagerName = ScheduleData.Header.Names(3)
        ScheduleData.Plan.Detail = ScheduleData.Header.Names(4)
        ScheduleData.Plan.DistributionDays = ScheduleData.Header.Names(12)
        ScheduleData.Plan.MaxWeeks = ScheduleData.Header.Names(13)
        ScheduleData.Plan.WeeklyLessonCount = CShort(Val(ScheduleData.Header.Names(42)))
        SelectionBox.Text = ScheduleData.Header.Names(42)

        dosya_surumu = ScheduleData.Header.Names(40)

        Select Case ScheduleData.Header.Names(5)

            Case Is = "0"
                ScheduleData.Plan.SchoolType = "İlkokul"
                ScheduleData.Plan.FirstGrade = 1

            Case Is = "1"
                ScheduleData.Plan.SchoolType = "Ortaokul"
                ScheduleData.Plan.FirstGrade = 5

            Case Is = "2"
                ScheduleData.Plan.SchoolType = "Lise"
                ScheduleData.Plan.FirstGrade = 9

            Case Else
        End Select

        Select Case ScheduleData.Header.Names(5)

            Case Is = "İlkokul"
                ScheduleData.Plan.SchoolType = "İlkokul"
                ScheduleData.Plan.FirstGrade = 1

            Case Is = "Ortaokul"
                ScheduleData.Plan.SchoolType = "Ortaokul"
                ScheduleData.Plan.FirstGrade = 5

            Case Is = "Lise"
                ScheduleData.Plan.SchoolType = "Lise"
                ScheduleData.Plan.FirstGrade = 9

            Case Else
        End Select

        If ScheduleData.Header.Names(40) = "" Then
            MsgBox("Bu dosya eski versiyon tarafından oluşturulmuş.Bu versiyonda kullanılamaz.Veri Dosyanızı lütfen yeniden oluşturunuz...")
            FileClose(1)
            Exit Sub
        End If

        guncelleme_gerek_var_mi = False

        If ScheduleData.Header.Names(40) = "1.9.7.6" Then
            guncelleme_gerek_var_mi = True
            MsgBox("Bu Veri Dosyası ALNENOR uygulamasının 1.9.7.6 sürümü tarafından oluşturulmuş.Veri Dosyanız yeni sürümle kaydedilecek. Ancak yeni Veri Dosyasında dikkat etmeniz gereken noktalar bulunmaktadır." _
                  & vbCrLf & vbCrLf & "* Öğretmen ve şubelerdeki açık-kapalı saatleri tekrar gözden geçiriniz." _
                  & vbCrLf & "* Haftalık ders sayısı varsayılan 7 olarak ayarlandı." _
                  & vbCrLf & "* Daha önce dağıtılan program silindi.")
            ScheduleData.IsPrinting = False
            MigrateFrom1976()
        End If

        If ScheduleData.Header.Names(40) = "2.1.2.3" Then
            guncelleme_gerek_var_mi = True
            MsgBox("Bu Veri Dosyası ALNENOR uygulamasının 2.1.2.3 sürümü tarafından oluşturulmuş.Veri Dosyanız yeni sürümle kaydedilecek. Ancak yeni Veri Dosyasında dikkat etmeniz gereken noktalar bulunmaktadır." _
                  & vbCrLf & vbCrLf & "* Öğretmen ve şubelerdeki açık-kapalı saatleri tekrar gözden geçiriniz." _
                  & vbCrLf & "* Haftalık ders sayısı varsayılan 7 olarak ayarlandı." _
                  & vbCrLf & "* Daha önce dağıtılan program silindi.")
            ScheduleData.IsPrinting = False
            MigrateFrom2123()
        End If

        AssignmentListView.Items.Clear()
        ClassListBox.Items.Clear()
        AreaBox.Items.Clear()

        For qwer = 0 To 5
            If ScheduleData.Header.Names(6 + qwer) <> "False" And ScheduleData.Header.Names(6 + qwer) <> "True" And ScheduleData.Header.Names(6 + qwer) <> Nothing Then
                ClassListBox.Items.Add(ScheduleData.Header.Names(6 + qwer))
                AreaBox.Items.Add(ScheduleData.Header.Names(6 + qwer))
                ScheduleData.Plan.RequestedLessons(qwer) = ScheduleData.Header.Names(6 + qwer)
            End If
        Next qwer

        If ClassListBox.Items.Count >= 2 Then
            ActionButton032.Enabled = True
        Else
            ActionButton032.Enabled = False
            If ClassListBox.Items.Count >= 1 Then
                ActionButton042.Enabled = True
            Else
                ActionButton042.Enabled = False
            End If
        End If

        LanguageComboBox.SelectedItem = ScheduleData.Header.Names(5)

        ProvinceBox.Text = ScheduleData.Header.Names(0)
        AddTextBox.Text = ScheduleData.Header.Names(1)
        SchoolBox.Text = ScheduleData.Header.Names(2)
        TeacherNameBox.Text = ScheduleData.Header.Names(3)
        DetailBox.Text = ScheduleData.Header.Names(4)
        ExtraTextBox.Text = ScheduleData.Header.Names(12)

        FileClose(1)

        LoadCourses("MenuItem3")
        LoadTeacherList()
        LoadRecords("MenuItem3")

        For qwer = 0 To ScheduleData.RoomInfo.Count
            ButtonGroup(qwer).BackColor = ColorTranslator.FromOle(QBColor(14))
            SlotButtons(qwer).BackColor = ColorTranslator.FromOle(QBColor(14))
        Next qwer

        LoadAssignments()
        LoadTeachers()
        BranchFilterComboBox.SelectedIndex = 0
        FilterCombo.SelectedIndex = 0
        RefreshSlotList()
        FillSlotList("MenuItem3")
        TraceEvent("program Events Load")

        BranchComboBox2.Items.Clear()
        For qwer = 0 To ScheduleData.Plan.BranchCount - 1
            BranchComboBox2.Items.Add(ScheduleData.LessonDays(qwer).Name)
        Next qwer

        BranchComboBox.Items.Clear()
        Select Case ScheduleData.Plan.SchoolType

            Case Is = "İlkokul"
                For qwer = 0 To ScheduleData.Plan.GradeCount - 1
                    ScheduleData.Plan.Grades(qwer).Label = CStr(qwer + 1) & ". Sınıf"
                    ScheduleData.Plan.Grades(qwer).Number = CStr(qwer + 1)
                    BranchComboBox.Items.Add(ScheduleData.Plan.Grades(qwer).Label)
                Next qwer
                AssignmentList2.Columns(4).Text = "HDS_1.Sınıf"
                AssignmentList2.Columns(5).Text = "HDS_2.Sınıf"
                AssignmentList2.Columns(6).Text = "HDS_3.Sınıf"
                AssignmentList2.Columns(7).Text = "HDS_4.Sınıf"
                AssignmentList2.Columns(8).Text = "Dağılım_Şekli_1.Sınıf"
                AssignmentList2.Columns(9).Text = "Dağılım_Şekli_2.Sınıf"
                AssignmentList2.Columns(10).Text = "Dağılım_Şekli_3.Sınıf"
                AssignmentList2.Columns(11).Text = "Dağılım_Şekli_4.Sınıf"
                ActionsGroup.Text = "1. Sınıflar için"
                Grade2Group.Text = "2. Sınıflar için"
                Grade3Group.Text = "3. Sınıflar için"
                DetailsGroup.Text = "4. Sınıflar için"

            Case Is = "Ortaokul"
                For qwer = 0 To ScheduleData.Plan.GradeCount - 1
                    ScheduleData.Plan.Grades(qwer).Label = CStr(qwer + 5) & ". Sınıf"
                    ScheduleData.Plan.Grades(qwer).Number = CStr(qwer + 5)
                    BranchComboBox.Items.Add(ScheduleData.Plan.Grades(qwer).Label)
                Next qwer
                AssignmentList2.Columns(4).Text = "HDS_5.Sınıf"
                AssignmentList2.Columns(5).Text = "HDS_6.Sınıf"
                AssignmentList2.Columns(6).Text = "HDS_7.Sınıf"
                AssignmentList2.Columns(7).Text = "HDS_8.Sınıf"
                AssignmentList2.Columns(8).Text = "Dağılım_Şekli_5.Sınıf"
                AssignmentList2.Columns(9).Text = "Dağılım_Şekli_6.Sınıf"
                AssignmentList2.Columns(10).Text = "Dağılım_Şekli_7.Sınıf"
                AssignmentList2.Columns(11).Text = "Dağılım_Şekli_8.Sınıf"
                ActionsGroup.Text = "5. Sınıflar için"
                Grade2Group.Text = "6. Sınıflar için"
                Grade3Group.Text = "7. Sınıflar için"
                DetailsGroup.Text = "8. Sınıflar için"

            Case Is = "Lise"
                For qwer = 0 To ScheduleData.Plan.GradeCount - 1
                    ScheduleData.Plan.Grades(qwer).Label = CStr(qwer + 9) & ". Sınıf"
                    ScheduleData.Plan.Grades(qwer).Number = CStr(qwer + 9)
                    BranchComboBox.Items.Add(ScheduleData.Plan.Grades(qwer).Label)
                Next qwer
                AssignmentList2.Columns(4).Text = "HDS_9.Sınıf"
                AssignmentList2.Columns(5).Text = "HDS_10.Sınıf"
                AssignmentList2.Columns(6).Text = "HDS_11.Sınıf"
                AssignmentList2.Columns(7).Text = "HDS_12.Sınıf"
                AssignmentList2.Columns(8).Text = "Dağılım_Şekli_9.Sınıf"
                AssignmentList2.Columns(9).Text = "Dağılım_Şekli_10.Sınıf"
                AssignmentList2.Columns(10).Text = "Dağılım_Şekli_11.Sınıf"
                AssignmentList2.Columns(11).Text = "Dağılım_Şekli_12.Sınıf"
                ActionsGroup.Text = "9. Sınıflar için"
                Grade2Group.Text = "10. Sınıflar için"
                Grade3Group.Text = "11. Sınıflar için"
                DetailsGroup.Text = "12. Sınıflar için"

            Case Else
        End Select

        RefreshSlotList()

        If BranchColumnRadio.Checked = True Then
            For qwer = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + qwer, ScheduleData.LessonDays(qwer).Label)
            Next qwer
        End If

        If ByTeacherRadio.Checked = True Then
            For qwer = 0 To ScheduleData.Plan.TeacherCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + qwer, ScheduleData.RoomGrids(qwer).Name)
            Next qwer
        End If

        HelpLabel.Text = "Açık Veri Dosyası:  " & ScheduleData.FilePath
        HelpLabel.ForeColor = Color.Green

        Me.InitializeCells("veri_dosyası_aç_qwdc")

        If ScheduleData.IsLoaded Then
            If ScheduleData.Plan.TeacherCount = 0 Then MsgBox("Kayıtlı öğretmen bulunmamaktadır. Ögretmenler sekmesinden öğretmen ekleyebilirsiniz.")
            If ScheduleData.Plan.CourseCount = 0 Then MsgBox("Kayıtlı ders bulunmamaktadır. Dersler sekmesinden ders ekleyebilirsiniz.")
            If ScheduleData.Plan.BranchCount = 0 Then MsgBox("Kayıtlı şube bulunmamaktadır. Şubeler sekmesinden şube ekleyebilirsiniz.")
        End If

        AssignmentProgress.Maximum = CountTotalLessons("şubelerim")

        IncludeTeachersCheckBox.Checked = True
        BranchesCheckBox.Checked = True

        If guncelleme_gerek_var_mi = True Then
            ResetTimetable(True, "")
            CancelDeployment(0, "", True, True)
        End If

    End Sub

End Class
