Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one entry to ScheduleData.TeacherConflicts unless an equal one exists, and grows
    ''' TeacherConflictCount by one. The duplicate test depends on ekle_kntrl. With "sube", Code,
    ''' Name and EndHour must equal dny, ogr and ogr_no. With "ogretmen", only Name and EndHour must
    ''' match. Any other label skips the test and always appends. The array must already have a slot
    ''' at index TeacherConflictCount, since nothing here resizes it.
    ''' </summary>
    Private Sub AddScheduleEntry2(ByVal mdlk As Integer, ByVal dny As String, ByVal brms As Short, ByVal snf As Short, _
                                  ByVal ogr As String, ByVal ogr_no As Short, ByVal cktgkak As Short, ByVal dh As Short, _
                                  ByVal ph As Short, ByVal prh As Short, ByVal sh As Short, ByVal jh As Short, ByVal cmh As Short, _
                                  ByVal pzh As Short, ByVal cth As Short, ByVal cah As Short, ByVal pzr As Boolean, _
                                  ByVal pts As Boolean, ByVal sl As Boolean, ByVal ctsi As Boolean, ByVal cmrt As Boolean, ByVal prsb As Boolean, ByVal cum As Boolean, ByVal cts As Boolean, ByVal pzr_sbh As Boolean, ByVal pts_sbh As Boolean, ByVal ekle_kntrl As String)
        Dim kntrl As Integer
        Dim k As Boolean = False
        ' Linear scan over the filled part of the array. On the first match the sub returns at
        ' once, so nothing is added or changed.
        For kntrl = 0 To ScheduleData.TeacherConflictCount - 1
            If ekle_kntrl = "sube" Then
                If ScheduleData.TeacherConflicts(kntrl).Code = dny Then
                    If ScheduleData.TeacherConflicts(kntrl).Name = ogr Then
                        If ScheduleData.TeacherConflicts(kntrl).EndHour = ogr_no Then
                            k = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
            If ekle_kntrl = "ogretmen" Then
                If ScheduleData.TeacherConflicts(kntrl).Name = ogr Then
                    If ScheduleData.TeacherConflicts(kntrl).EndHour = ogr_no Then
                        k = True
                        Exit Sub
                    End If
                End If
            End If
        Next kntrl
        ' The count is raised first, so every following line writes the new last slot at
        ' TeacherConflictCount - 1. Example: count 3 becomes 4 and the entry lands in slot 3.
        ScheduleData.TeacherConflictCount = ScheduleData.TeacherConflictCount + 1
        ' Initialize runs before any field is filled, so the slot starts from a fresh state before
        ' Weights and Flags are written.
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Initialize()
        ' Kind holds the slot's own index, e.g. 3 for the fourth entry.
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Kind = ScheduleData.TeacherConflictCount - 1
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Code = dny
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).StartHour = brms
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).StartMinute = snf
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Name = ogr
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).EndHour = ogr_no
        ' Values are stored by position, not by name: mdlk goes into EndMinute and ogr_no into
        ' EndHour. The ten Shorts from cktgkak to cah fill Weights(0..9) in argument order, and
        ' the ten Booleans from pzr to pts_sbh fill Flags(0..9) the same way.
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).EndMinute = mdlk
        ' The label of the duplicate rule that admitted the entry is stored with it.
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Label = ekle_kntrl
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(0) = cktgkak
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(1) = dh
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(2) = ph
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(3) = prh
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(4) = sh
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(5) = jh
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(6) = cmh
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(7) = pzh
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(8) = cth
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Weights(9) = cah
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(0) = pzr
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(1) = pts
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(2) = sl
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(3) = ctsi
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(4) = cmrt
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(5) = prsb
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(6) = cum
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(7) = cts
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(8) = pzr_sbh
        ScheduleData.TeacherConflicts(ScheduleData.TeacherConflictCount - 1).Flags(9) = pts_sbh
    End Sub

    ''' <summary>
    ''' Upgrades record 2 of file 1 in place. It stamps Names(40) with the running application's
    ''' version and resets the weekly limit in Names(42) to "7", and also in Plan.MaxLoad and
    ''' SelectionBox. File 1 must still be open, so LoadDataFile calls this inside its Try block,
    ''' before the Finally closes the file.
    ''' </summary>
    Private Sub MigrateFrom1976()
        ScheduleData.CodeList.Names(40) = Application.ProductVersion
        ScheduleData.CodeList.Names(42) = "7"
        ScheduleData.Plan.MaxLoad = 7
        SelectMatchingItem(SelectionBox, "7")
        ' Once record 2 is written back, the next load finds the current version string and does
        ' not take the migration path again.
        FilePut(1, ScheduleData.CodeList, 2)
    End Sub

    ''' <summary>
    ''' Does the same header upgrade as MigrateFrom1976. Then, for each of Plan.BranchCount
    ''' branches, it passes the branch title and a freshly initialized FlagTable to
    ''' SaveBranchWeights, so every branch receives the same default flag set.
    ''' </summary>
    Private Sub MigrateFrom2123()
        Dim flags As FlagTable
        flags.Initialize()
        ScheduleData.CodeList.Names(40) = Application.ProductVersion
        ScheduleData.CodeList.Names(42) = "7"
        ScheduleData.Plan.MaxLoad = 7
        SelectMatchingItem(SelectionBox, "7")
        FilePut(1, ScheduleData.CodeList, 2)
        Dim subeNo As Short
        For subeNo = 0 To ScheduleData.Plan.BranchCount - 1
            SaveBranchWeights(ScheduleData.Branches(subeNo).Title, flags)
        Next subeNo
    End Sub

    Public Sub LoadDataFile(ByVal path As String, ByVal confirm As Boolean, ByVal notify As Boolean)
        ' Sets FilePath first because the log line, FileOpen and HelpLabel all read it from
        ' ScheduleData. The file opens for random access with 5000-byte records. Record 1 holds
        ' status values. Record 2 holds header texts, class names, the version and the weekly
        ' limit. Both are read into the shared ScheduleData.CodeList buffer, so record 1 values
        ' must be used before record 2 overwrites them. confirm and notify are only passed on to
        ' CancelDeployment.
        ScheduleData.FilePath = path
        Me.Text = "Bridarix Schedule Maker"
        ResetForm()
        AppendLog("Veri Dosyası açıldı:" & ScheduleData.FilePath)
        FileOpen(1, ScheduleData.FilePath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)

        Dim dosya_surumu As String
        Dim qwer As Integer
        Dim guncelleme_gerek_var_mi As Boolean

        ' The Finally closes file 1 on every exit from the block. That includes the Exit Sub for a
        ' file with no version string and any exception from FileGet or CShort, so channel 1 is
        ' free for the next FileOpen.
        Try
        FileGet(1, ScheduleData.CodeList, 1)

        ' Names(6) of record 1 is a "True"/"False" text; any other value leaves
        ' HasSavedDistribution unchanged.
        If ScheduleData.CodeList.Names(6) = "False" Then ScheduleData.Plan.HasSavedDistribution = False
        If ScheduleData.CodeList.Names(6) = "True" Then ScheduleData.Plan.HasSavedDistribution = True
        ' "OK" in Names(4) marks a stored distribution. Anything else clears IsDistributed and
        ' cancels the deployment with the caller's confirm and notify choices.
        If ScheduleData.CodeList.Names(4) = "OK" Then
            ScheduleData.IsDistributed = True
        Else
            ScheduleData.IsDistributed = False
            CancelDeployment(0, "", confirm, notify)
        End If
        ' Names(5) of record 1 holds either a Boolean text or a number. The Boolean case gets the
        ' 10000 placeholder. Otherwise Val parses the leading number: "37" gives 37 and enables
        ' SpanControl, while "0" or non-numeric text gives 0 and disables it.
        If ScheduleData.CodeList.Names(5) = "False" Or ScheduleData.CodeList.Names(5) = "True" Then
            ScheduleData.BestConflictScore = 10000
        Else
            ScheduleData.BestConflictScore = CShort(Val(ScheduleData.CodeList.Names(5)))
            If ScheduleData.BestConflictScore = 0 Then
                TimetableForm.Instance.SpanControl.Enabled = False
            Else
                TimetableForm.Instance.SpanControl.Enabled = True
            End If
        End If

        ' From here on CodeList holds record 2; the record 1 values are not read again in this
        ' method.
        FileGet(1, ScheduleData.CodeList, 2)

        ' Record slots 201 to 220 fill the twenty mask boxes in an interleaved order: EntryMask01,
        ' then EntryMask20, then EntryMask02 to EntryMask19.
        EntryMask01.Text = ScheduleData.CodeList.Names(201)
        EntryMask20.Text = ScheduleData.CodeList.Names(202)
        EntryMask02.Text = ScheduleData.CodeList.Names(203)
        EntryMask03.Text = ScheduleData.CodeList.Names(204)
        EntryMask04.Text = ScheduleData.CodeList.Names(205)
        EntryMask05.Text = ScheduleData.CodeList.Names(206)
        EntryMask06.Text = ScheduleData.CodeList.Names(207)
        EntryMask07.Text = ScheduleData.CodeList.Names(208)
        EntryMask08.Text = ScheduleData.CodeList.Names(209)
        EntryMask09.Text = ScheduleData.CodeList.Names(210)
        EntryMask10.Text = ScheduleData.CodeList.Names(211)
        EntryMask11.Text = ScheduleData.CodeList.Names(212)
        EntryMask12.Text = ScheduleData.CodeList.Names(213)
        EntryMask13.Text = ScheduleData.CodeList.Names(214)
        EntryMask14.Text = ScheduleData.CodeList.Names(215)
        EntryMask15.Text = ScheduleData.CodeList.Names(216)
        EntryMask16.Text = ScheduleData.CodeList.Names(217)
        EntryMask17.Text = ScheduleData.CodeList.Names(218)
        EntryMask18.Text = ScheduleData.CodeList.Names(219)
        EntryMask19.Text = ScheduleData.CodeList.Names(220)

        ' Plan is reset after the masks are filled and before any Plan field is set, so the values
        ' assigned below are not wiped by Initialize.
        ScheduleData.Plan.Initialize()
        ' Lines takes the odd record slots and AltLines the even ones: Lines(n) comes from
        ' Names(201 + 2n) and AltLines(n) from Names(202 + 2n). Example: Lines(1) is EntryMask02,
        ' which holds Names(203), and AltLines(1) is EntryMask03, which holds Names(204).
        ScheduleData.Plan.Lines(0) = EntryMask01.Text
        ScheduleData.Plan.Lines(1) = EntryMask02.Text
        ScheduleData.Plan.Lines(2) = EntryMask04.Text
        ScheduleData.Plan.Lines(3) = EntryMask06.Text
        ScheduleData.Plan.Lines(4) = EntryMask08.Text
        ScheduleData.Plan.Lines(5) = EntryMask10.Text
        ScheduleData.Plan.Lines(6) = EntryMask12.Text
        ScheduleData.Plan.Lines(7) = EntryMask14.Text
        ScheduleData.Plan.Lines(8) = EntryMask16.Text
        ScheduleData.Plan.Lines(9) = EntryMask18.Text

        ScheduleData.Plan.AltLines(0) = EntryMask20.Text
        ScheduleData.Plan.AltLines(1) = EntryMask03.Text
        ScheduleData.Plan.AltLines(2) = EntryMask05.Text
        ScheduleData.Plan.AltLines(3) = EntryMask07.Text
        ScheduleData.Plan.AltLines(4) = EntryMask09.Text
        ScheduleData.Plan.AltLines(5) = EntryMask11.Text
        ScheduleData.Plan.AltLines(6) = EntryMask13.Text
        ScheduleData.Plan.AltLines(7) = EntryMask15.Text
        ScheduleData.Plan.AltLines(8) = EntryMask17.Text
        ScheduleData.Plan.AltLines(9) = EntryMask19.Text

        ScheduleData.Plan.Subtitle = ScheduleData.CodeList.Names(0)
        ScheduleData.Plan.Footer = ScheduleData.CodeList.Names(1)
        ScheduleData.Plan.Header = ScheduleData.CodeList.Names(2)
        ScheduleData.Plan.Caption = ScheduleData.CodeList.Names(3)
        ScheduleData.Plan.Notes = ScheduleData.CodeList.Names(4)
        ScheduleData.Plan.Title = ScheduleData.CodeList.Names(12)
        ScheduleData.Plan.Place = ScheduleData.CodeList.Names(13)
        ' Val gives 0 for an empty or non-numeric Names(42), so MaxLoad becomes 0 in that case.
        ScheduleData.Plan.MaxLoad = CShort(Val(ScheduleData.CodeList.Names(42)))
        SelectionBox.Text = ScheduleData.CodeList.Names(42)

        dosya_surumu = ScheduleData.CodeList.Names(40)

        ' The school level in Names(5) is accepted in two encodings: a digit code "0", "1" or "2"
        ' here, or the level name in the next select. Version is set to the level's first grade
        ' number, 1, 5 or 9, the same offset the grade-naming loop below applies. An unknown value
        ' leaves Footnote and Version as Plan.Initialize left them.
        Select Case ScheduleData.CodeList.Names(5)

            Case Is = "0"
                ScheduleData.Plan.Footnote = "İlkokul"
                ScheduleData.Plan.Version = 1

            Case Is = "1"
                ScheduleData.Plan.Footnote = "Ortaokul"
                ScheduleData.Plan.Version = 5

            Case Is = "2"
                ScheduleData.Plan.Footnote = "Lise"
                ScheduleData.Plan.Version = 9

            Case Else
        End Select

        Select Case ScheduleData.CodeList.Names(5)

            Case Is = "İlkokul"
                ScheduleData.Plan.Footnote = "İlkokul"
                ScheduleData.Plan.Version = 1

            Case Is = "Ortaokul"
                ScheduleData.Plan.Footnote = "Ortaokul"
                ScheduleData.Plan.Version = 5

            Case Is = "Lise"
                ScheduleData.Plan.Footnote = "Lise"
                ScheduleData.Plan.Version = 9

            Case Else
        End Select

        ' An empty version slot ends the load here. The Finally still closes the file, but none of
        ' the loading after the Try runs.
        If ScheduleData.CodeList.Names(40) = "" Then
            MsgBox("Bu dosya eski versiyon tarafından oluşturulmuş.Bu versiyonda kullanılamaz.Veri Dosyanızı lütfen yeniden oluşturunuz...")
            Exit Sub
        End If

        guncelleme_gerek_var_mi = False

        ' Each of the two version strings checked below starts an upgrade. The user is told,
        ' IsDistributed is cleared, and the matching Migrate routine rewrites record 2 while the
        ' file is still open. The flag set here makes the end of this method reset the timetable
        ' and cancel the deployment.
        If ScheduleData.CodeList.Names(40) = "1.9.7.6" Then
            guncelleme_gerek_var_mi = True
            MsgBox("Bu Veri Dosyası ALNENOR uygulamasının 1.9.7.6 sürümü tarafından oluşturulmuş.Veri Dosyanız yeni sürümle kaydedilecek. Ancak yeni Veri Dosyasında dikkat etmeniz gereken noktalar bulunmaktadır." _
                  & vbCrLf & vbCrLf & "* Öğretmen ve şubelerdeki açık-kapalı saatleri tekrar gözden geçiriniz." _
                  & vbCrLf & "* Haftalık ders sayısı varsayılan 7 olarak ayarlandı." _
                  & vbCrLf & "* Daha önce dağıtılan program silindi.")
            ScheduleData.IsDistributed = False
            MigrateFrom1976()
        End If

        If ScheduleData.CodeList.Names(40) = "2.1.2.3" Then
            guncelleme_gerek_var_mi = True
            MsgBox("Bu Veri Dosyası ALNENOR uygulamasının 2.1.2.3 sürümü tarafından oluşturulmuş.Veri Dosyanız yeni sürümle kaydedilecek. Ancak yeni Veri Dosyasında dikkat etmeniz gereken noktalar bulunmaktadır." _
                  & vbCrLf & vbCrLf & "* Öğretmen ve şubelerdeki açık-kapalı saatleri tekrar gözden geçiriniz." _
                  & vbCrLf & "* Haftalık ders sayısı varsayılan 7 olarak ayarlandı." _
                  & vbCrLf & "* Daha önce dağıtılan program silindi.")
            ScheduleData.IsDistributed = False
            MigrateFrom2123()
        End If

        AssignmentListView.Items.Clear()
        ClassListBox.Items.Clear()
        AreaBox.Items.Clear()

        ' Slots 6 to 11 of record 2 hold up to six class names. "True", "False" and empty texts
        ' are skipped, since VB string comparison treats Nothing as "". A skipped slot leaves its
        ' Headers entry untouched, while both list boxes stay gap-free. Example: names only in
        ' slots 6 and 8 give two list items and fill Headers(0) and Headers(2).
        For qwer = 0 To 5
            If ScheduleData.CodeList.Names(6 + qwer) <> "False" And ScheduleData.CodeList.Names(6 + qwer) <> "True" And ScheduleData.CodeList.Names(6 + qwer) <> Nothing Then
                ClassListBox.Items.Add(ScheduleData.CodeList.Names(6 + qwer))
                AreaBox.Items.Add(ScheduleData.CodeList.Names(6 + qwer))
                ScheduleData.Plan.Headers(qwer) = ScheduleData.CodeList.Names(6 + qwer)
            End If
        Next qwer

        ' Two or more class names enable ActionButton032. With fewer, ActionButton042 is enabled
        ' only if there is at least one name. With two or more, ActionButton042 keeps its previous
        ' state.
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

        LanguageComboBox.SelectedItem = ScheduleData.CodeList.Names(5)

        ProvinceBox.Text = ScheduleData.CodeList.Names(0)
        AddTextBox.Text = ScheduleData.CodeList.Names(1)
        SchoolBox.Text = ScheduleData.CodeList.Names(2)
        TeacherNameBox.Text = ScheduleData.CodeList.Names(3)
        DetailBox.Text = ScheduleData.CodeList.Names(4)
        ExtraTextBox.Text = ScheduleData.CodeList.Names(12)

        Finally
            FileClose(1)
        End Try

        ' These loaders run only after the Finally has closed file 1, and only when the header
        ' load did not exit early.
        LoadCourses("MenuItem3")
        LoadTeacherList()
        LoadRecords("MenuItem3")

        ' Repaints the buttons at indices 1 to Week.Count in both groups with QBColor entry 14,
        ' converted to a Color through its OLE value.
        For qwer = 1 To ScheduleData.Week.Count
            ButtonGroup(qwer).BackColor = ColorTranslator.FromOle(QBColor(14))
            SlotButtons(qwer).BackColor = ColorTranslator.FromOle(QBColor(14))
        Next qwer

        LoadAssignments()
        LoadTeachers()
        BranchFilterComboBox.SelectedIndex = 0
        FilterCombo.SelectedIndex = 0
        RefreshSlotList()
        FillSlotList("MenuItem3")
        ShowUnderfilledWarnings("program Events Load")

        BranchComboBox2.Items.Clear()
        For qwer = 0 To ScheduleData.Plan.BranchCount - 1
            BranchComboBox2.Items.Add(ScheduleData.Branches(qwer).Title)
        Next qwer

        BranchComboBox.Items.Clear()
        ' Grade names and codes are built from Plan.Rows, offset by the level's first grade. For
        ' "Ortaokul", row 0 becomes "5. Sınıf" with code "5". Columns 4 to 11 of AssignmentList2
        ' and the four group box captions are relabeled to the same four grades. An unknown level
        ' leaves BranchComboBox empty.
        Select Case ScheduleData.Plan.Footnote

            Case Is = "İlkokul"
                For qwer = 0 To ScheduleData.Plan.Rows - 1
                    ScheduleData.Plan.Grades(qwer).Name = CStr(qwer + 1) & ". Sınıf"
                    ScheduleData.Plan.Grades(qwer).Code = CStr(qwer + 1)
                    BranchComboBox.Items.Add(ScheduleData.Plan.Grades(qwer).Name)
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
                For qwer = 0 To ScheduleData.Plan.Rows - 1
                    ScheduleData.Plan.Grades(qwer).Name = CStr(qwer + 5) & ". Sınıf"
                    ScheduleData.Plan.Grades(qwer).Code = CStr(qwer + 5)
                    BranchComboBox.Items.Add(ScheduleData.Plan.Grades(qwer).Name)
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
                For qwer = 0 To ScheduleData.Plan.Rows - 1
                    ScheduleData.Plan.Grades(qwer).Name = CStr(qwer + 9) & ". Sınıf"
                    ScheduleData.Plan.Grades(qwer).Code = CStr(qwer + 9)
                    BranchComboBox.Items.Add(ScheduleData.Plan.Grades(qwer).Name)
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

        ' Row 0 of ScheduleGrid, from column 2 on, gets one heading per branch or per teacher,
        ' depending on the checked radio button. Columns 0 and 1 are not touched here.
        If BranchColumnRadio.Checked = True Then
            For qwer = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + qwer, ScheduleData.Branches(qwer).Subject)
            Next qwer
        End If

        If ByTeacherRadio.Checked = True Then
            For qwer = 0 To ScheduleData.Plan.TeacherCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + qwer, ScheduleData.Teachers(qwer).Subject)
            Next qwer
        End If

        HelpLabel.Text = "Açık Veri Dosyası:  " & ScheduleData.FilePath
        HelpLabel.ForeColor = Color.Green

        Me.InitializeCells("veri_dosyası_aç_qwdc")

        ' Each empty category (teachers, courses, branches) shows its own message box, so an empty
        ' file can show up to three.
        If ScheduleData.IsLoaded Then
            If ScheduleData.Plan.TeacherCount = 0 Then MsgBox("Kayıtlı öğretmen bulunmamaktadır. Ögretmenler sekmesinden öğretmen ekleyebilirsiniz.")
            If ScheduleData.Plan.CourseCount = 0 Then MsgBox("Kayıtlı ders bulunmamaktadır. Dersler sekmesinden ders ekleyebilirsiniz.")
            If ScheduleData.Plan.BranchCount = 0 Then MsgBox("Kayıtlı şube bulunmamaktadır. Şubeler sekmesinden şube ekleyebilirsiniz.")
        End If

        ' The progress bar's maximum is the lesson total that CountTotalLessons returns for the
        ' "şubelerim" tag.
        AssignmentProgress.Maximum = CountTotalLessons("şubelerim")

        IncludeTeachersCheckBox.Checked = True
        BranchesCheckBox.Checked = True

        ' The reset comes last, after every list and grid has been rebuilt. Both CancelDeployment
        ' flags are forced to True instead of the caller's values.
        If guncelleme_gerek_var_mi = True Then
            ResetTimetable(True, "")
            CancelDeployment(0, "", True, True)
        End If

    End Sub

End Class
