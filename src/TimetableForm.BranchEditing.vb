Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    Public WithEvents BranchComboBox As System.Windows.Forms.ComboBox
    Public WithEvents BranchNameBox As System.Windows.Forms.TextBox
    Public WithEvents BranchCodeBox As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TeacherNameBox As System.Windows.Forms.TextBox
    Public WithEvents SchoolBox As System.Windows.Forms.TextBox
    Public WithEvents AddTextBox As System.Windows.Forms.TextBox
    Public WithEvents ProvinceBox As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Adds a branch by reusing a free branch slot in the random-access plan file. Record 1 holds
    ''' the counts. Branch records carry "Şube" in Names(41) and "True" or "False" in Names(42) to
    ''' mark whether the slot is in use. Three passes run over the same open file: reject a
    ''' duplicate code, reject a duplicate short name, then fill the first free slot and rewrite the
    ''' counts record.
    ''' </summary>
    Private Sub SaveBranch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddBranchButton.Click
        ' Nothing is done unless a plan is loaded and no distribution is being prepared
        ' ("Hazırlanılıyor...") or run ("Dağıtılıyor..."). Otherwise MessageTexts(0) or
        ' MessageTexts(4) is shown instead.
        If ScheduleData.IsLoaded = True Then
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                ' The cap of 32 is checked against the in-memory count before the file is opened,
                ' so a full plan never touches the file.
                If ScheduleData.Plan.BranchCount = 32 Then
                    MsgBox("Tanımlanabilen maksimum şube sayısı 32 dir.")
                    Exit Sub
                End If
                Dim x As Short
                Dim b As Boolean
                b = False
                ' The checks run in order: code, short name, then grade. Each one focuses the
                ' offending control and returns before any file work.
                If BranchCodeBox.Text = "" Then
                    MsgBox("Şubenin Adı girilmedi!")
                    BranchCodeBox.Focus()
                    Exit Sub
                End If
                If b Then
                    MsgBox("Bu şube zaten var!")
                    BranchCodeBox.SelectionStart = 0 : BranchCodeBox.SelectionLength = Len(BranchCodeBox.Text)
                    BranchCodeBox.Focus()
                    Exit Sub
                End If
                If BranchNameBox.Text = "" Then
                    MsgBox("Şube için kısa bir ad giriniz!")
                    BranchNameBox.Focus()
                    Exit Sub
                End If
                If BranchComboBox.SelectedIndex = -1 Then
                    MsgBox("Basamak seçiniz!")
                    BranchComboBox.Focus()
                    Exit Sub
                End If
                ' Adding a branch invalidates an existing distribution. The user may cancel here
                ' with nothing changed; otherwise the saved distribution flag is cleared and the
                ' deployment is cancelled before the file is opened.
                If ScheduleData.IsDistributed = True Then
                    If MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
                    ScheduleData.Plan.HasSavedDistribution = False
                    CancelDeployment(0, "", False, False)
                End If
                ' The file is opened as file number 1 with 5000-byte records. Every FileGet and
                ' FilePut below passes an explicit record number x, starting at 1.
                FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
                FileGet(1, ScheduleData.CodeList, 1)
                ' The branch count is reloaded from Names(2) of the counts record, and Branches is
                ' resized to match while keeping its existing entries. The resize is skipped when
                ' the count is zero.
                ScheduleData.Plan.BranchCount = ScheduleData.CodeList.Names(2)
                If ScheduleData.Plan.BranchCount <> 0 Then ReDim Preserve ScheduleData.Branches(ScheduleData.Plan.BranchCount - 1)
                FilterCombo.Items.Add("Tümü")
                x = 1
                ' Record 1 is read as well, but it is tagged "Sayılar" rather than "Şube", so it
                ' never matches. Only active branch records are compared against the entered code.
                Do
                    If EOF(1) Then Exit Do
                    FileGet(1, ScheduleData.CodeList, x)
                    If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "True" Then
                        If ScheduleData.CodeList.Names(0) = BranchCodeBox.Text Then
                            ' The file is closed on this early exit so that file number 1 is free
                            ' for the next open.
                            MsgBox("Bu şube mevcut!") : FileClose(1) : Exit Sub
                        End If
                    End If
                    x = x + 1
                    b = False
                Loop
                ' FileGet with a record number moves the file position, so the position is reset
                ' to record 1 before the next pass. Otherwise EOF would stay true and the loop
                ' would exit at once.
                Seek(1, 1)
                x = 1
                Do
                    If EOF(1) Then Exit Do
                    FileGet(1, ScheduleData.CodeList, x)
                    If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "True" Then
                        If ScheduleData.CodeList.Names(1) = BranchNameBox.Text Then
                            MsgBox("Bu kısa ada sahip şube mevcut!") : FileClose(1) : Exit Sub
                        End If
                    End If
                    x = x + 1
                    b = False
                Loop
                Seek(1, 1)
                x = 1
                ' Here EOF means every existing branch slot is active and no free one was found,
                ' so a limit message is shown. The file only grows through slots that already
                ' exist.
                Do
                    If EOF(1) Then
                        MsgBox("Şube Sayısı sınırı 100'dür!")
                        Exit Do
                    End If
                    FileGet(1, ScheduleData.CodeList, x)
                    ' The first slot marked "False" is taken, and Exit Do below ensures only one
                    ' slot is filled per save.
                    If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "False" Then
                        ScheduleData.CodeList.Names(0) = BranchCodeBox.Text
                        ScheduleData.CodeList.Names(1) = BranchNameBox.Text
                        ScheduleData.CodeList.Names(3) = AreaBox.SelectedItem
                        ' The grade stored in Names(2) is the combo index plus an offset set by
                        ' the school level in Footnote. For example, index 0 gives grade 1 for
                        ' "İlkokul", 5 for "Ortaokul" and 9 for "Lise". With any other Footnote,
                        ' the value read from the slot is left unchanged.
                        If ScheduleData.Plan.Footnote = "İlkokul" Then
                            ScheduleData.CodeList.Names(2) = BranchComboBox.SelectedIndex + 1
                        End If
                        If ScheduleData.Plan.Footnote = "Ortaokul" Then
                            ScheduleData.CodeList.Names(2) = BranchComboBox.SelectedIndex + 5
                        End If
                        If ScheduleData.Plan.Footnote = "Lise" Then
                            ScheduleData.CodeList.Names(2) = BranchComboBox.SelectedIndex + 9
                        End If
                        ' Assigning True stores the text "True", which is the form the loops above
                        ' compare Names(42) against.
                        ScheduleData.CodeList.Names(42) = True
                        FilePut(1, ScheduleData.CodeList, x)
                        ' The shared CodeList buffer is reused to rebuild the counts record. Only
                        ' the branch count changes: with 5 branches, 6 is written while the other
                        ' counts are copied from Plan.
                        ScheduleData.CodeList.Names(0) = ScheduleData.Plan.TeacherCount
                        ScheduleData.CodeList.Names(1) = ScheduleData.Plan.CourseCount
                        ScheduleData.CodeList.Names(2) = ScheduleData.Plan.BranchCount + 1
                        ScheduleData.CodeList.Names(3) = ScheduleData.Plan.AssignmentCount
                        ScheduleData.CodeList.Names(41) = "Sayılar"
                        ScheduleData.CodeList.Names(42) = True
                        FilePut(1, ScheduleData.CodeList, 1)
                        FileClose(1)
                        BranchCodeBox.Text = ""
                        BranchNameBox.Text = ""
                        BranchComboBox.SelectedIndex = -1
                        ' The inputs are cleared and OnBranchCountChanged is called only after the
                        ' file is closed, so anything it reads from the file sees the new record.
                        OnBranchCountChanged()
                        BranchCodeBox.Focus()
                        Exit Do
                    End If
                    x = x + 1
                    b = False
                Loop
            Else
                MsgBox(ScheduleData.MessageTexts(4), MsgBoxStyle.OkOnly)
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0), MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Edits the branch selected in BranchListView. Its current code is taken from SubItems(1) and
    ''' used to find the matching active record, which is then rewritten in place. The branch count
    ''' and record 1 are not changed.
    ''' </summary>
    Private Sub UpdateBranch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateBranchButton.Click
        If ScheduleData.IsLoaded = True Then
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                If BranchListView.SelectedItems.Count <> 0 Then
                    Dim x As Short
                    Dim b As Boolean
                    b = False
                    If BranchCodeBox.Text = "" Then MsgBox("Şube Adı girilmedi!") : Exit Sub
                    If BranchNameBox.Text = "" Then
                        MsgBox("Şube için kısa bir ad giriniz!")
                        Exit Sub
                    End If
                    If BranchComboBox.Text = "" Then
                        MsgBox("Basamak seçiniz!")
                        Exit Sub
                    End If
                    If ScheduleData.IsDistributed = True Then
                        If MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
                        ScheduleData.Plan.HasSavedDistribution = False
                        CancelDeployment(0, "", False, False)
                    End If
                    FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
                    x = 1
                    Do
                        If EOF(1) Then Exit Do
                        FileGet(1, ScheduleData.CodeList, x)
                        If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "True" Then
                            ' The edited branch is excluded from the duplicate check by comparing
                            ' against its own original code. Keeping "9A" as "9A" passes, while
                            ' renaming it to an existing "9B" is rejected.
                            If ScheduleData.CodeList.Names(0) = BranchCodeBox.Text And ScheduleData.CodeList.Names(0) <> BranchListView.SelectedItems(0).SubItems(1).Text Then
                                MsgBox("Bu şube mevcut!") : FileClose(1) : Exit Sub
                            End If
                        End If
                        x = x + 1
                        b = False
                    Loop
                    ' Closing and reopening the file resets the position to the start, so EOF
                    ' works for the second pass, as Seek does in SaveBranch.
                    FileClose(1) : FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
                    x = 1
                    Do
                        If EOF(1) Then FileClose(1) : Exit Do
                        FileGet(1, ScheduleData.CodeList, x)
                        If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "True" Then
                            ' The record is matched by the original code from the list view, not
                            ' by the new text. This lets the code itself be renamed.
                            If ScheduleData.CodeList.Names(0) = BranchListView.SelectedItems(0).SubItems(1).Text Then
                                ScheduleData.CodeList.Names(0) = BranchCodeBox.Text
                                ScheduleData.CodeList.Names(1) = BranchNameBox.Text
                                ScheduleData.CodeList.Names(3) = AreaBox.SelectedItem
                                ' The same level-offset mapping as SaveBranch applies: for "Lise",
                                ' combo index 2 gives grade 11.
                                If ScheduleData.Plan.Footnote = "İlkokul" Then
                                    ScheduleData.CodeList.Names(2) = BranchComboBox.SelectedIndex + 1
                                End If
                                If ScheduleData.Plan.Footnote = "Ortaokul" Then
                                    ScheduleData.CodeList.Names(2) = BranchComboBox.SelectedIndex + 5
                                End If
                                If ScheduleData.Plan.Footnote = "Lise" Then
                                    ScheduleData.CodeList.Names(2) = BranchComboBox.SelectedIndex + 9
                                End If
                                ScheduleData.CodeList.Names(42) = True
                                FilePut(1, ScheduleData.CodeList, x)
                                FileClose(1)
                                OnBranchCountChanged()
                                Exit Sub
                            End If
                        End If
                        x = x + 1
                        b = False
                    Loop
                    ' This is reached only when no active record matched the selected code. In
                    ' that case the file was already closed by the EOF branch of the loop.
                    If b Then
                        MsgBox("Bu şube zaten var!") : BranchCodeBox.SelectionStart = 0 : BranchCodeBox.SelectionLength = Len(BranchCodeBox.Text) : FileClose(1) : BranchCodeBox.Focus()
                    Else
                        ShowUnderfilledWarnings("Command25")
                    End If

                Else
                    MsgBox("Şube seçiniz.")
                End If
            Else
                MsgBox(ScheduleData.MessageTexts(4), MsgBoxStyle.OkOnly)
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0), MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected branch by marking its slot "False" so that SaveBranch can reuse it,
    ''' then writes the branch count minus one into record 1.
    ''' </summary>
    Private Sub DeleteBranch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeleteBranchButton.Click
        If ScheduleData.IsLoaded = True Then
            ' The assignment check runs before the status check, so deletion is refused while any
            ' assignment exists, whatever the distribution state.
            If ScheduleData.Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information) : Exit Sub
            End If
            If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                If BranchListView.SelectedItems.Count <> 0 Then
                    Dim x As Integer, a As Short
                    Dim b As Boolean
                    a = MsgBox(BranchListView.SelectedItems(0).SubItems(1).Text & " şubesini silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)
                    ' 6 is the numeric value of MsgBoxResult.Yes; any other answer leaves without
                    ' changes.
                    If a = 6 Then
                        If ScheduleData.IsDistributed = True Then
                            If MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
                            ScheduleData.Plan.HasSavedDistribution = False
                            CancelDeployment(0, "", False, False)
                        End If
                        FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
                        x = 1
                        Do
                            If EOF(1) Then Exit Do
                            FileGet(1, ScheduleData.CodeList, x)
                            If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "True" Then
                                If ScheduleData.CodeList.Names(0) = BranchListView.SelectedItems(0).SubItems(1).Text Then
                                    ScheduleData.CodeList.Names(0) = BranchCodeBox.Text
                                    ScheduleData.CodeList.Names(1) = BranchNameBox.Text
                                    ScheduleData.CodeList.Names(2) = BranchComboBox.SelectedItem
                                    ' Only the active flag decides whether a slot is in use, so
                                    ' this line is what frees the slot. SaveBranch's third pass
                                    ' will take the first such slot.
                                    ScheduleData.CodeList.Names(42) = False
                                    FilePut(1, ScheduleData.CodeList, x)
                                    ScheduleData.CodeList.Names(0) = ScheduleData.Plan.TeacherCount
                                    ScheduleData.CodeList.Names(1) = ScheduleData.Plan.CourseCount
                                    ' The counts record is rebuilt from Plan with one fewer
                                    ' branch; for example, 6 becomes 5.
                                    ScheduleData.CodeList.Names(2) = ScheduleData.Plan.BranchCount - 1
                                    ScheduleData.CodeList.Names(3) = ScheduleData.Plan.AssignmentCount
                                    ScheduleData.CodeList.Names(41) = "Sayılar"
                                    ScheduleData.CodeList.Names(42) = True
                                    FilePut(1, ScheduleData.CodeList, 1)
                                    FileClose(1)
                                    FileClose(1)
                                    OnBranchCountChanged()
                                    Exit Sub
                                End If
                            End If
                            x = x + 1
                            b = False
                        Loop
                        ' This is reached when no active record matched the selected code, so the
                        ' file is closed without writing.
                        FileClose(1)
                    Else
                        Exit Sub
                    End If
                Else
                    MsgBox("Şube seçiniz!")
                End If
            Else
                MsgBox(ScheduleData.MessageTexts(4), MsgBoxStyle.OkOnly)
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0), MsgBoxStyle.OkOnly)
        End If
    End Sub

    ''' <summary>
    ''' Sets the background of SlotButtons 0 to Week.Count - 1 to QBColor palette entry 8, converted
    ''' through ColorTranslator.FromOle.
    ''' </summary>
    Private Sub ResetButtonColors(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim x As Short
        For x = 0 To ScheduleData.Week.Count - 1
            SlotButtons(x).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(8))
        Next x
    End Sub

    ''' <summary>
    ''' Appends a fixed text to Label21 each time Label29 is clicked, so repeated clicks repeat the
    ''' text.
    ''' </summary>
    Private Sub AppendSuffixToLabel(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label29.Click
        Label21.Text = Label21.Text & "selim"
    End Sub

    Private Sub AppendNoteText(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label33.Click
        NameTextBox.Text = NameTextBox.Text & vbLf & "murat"
    End Sub

    ''' <summary>
    ''' Fills and lays out the TeacherList view's grid and labels from Plan and Teachers, then shows
    ''' it. Sizes are computed in twips and converted to pixels through the VB6 compatibility
    ''' helpers.
    ''' </summary>
    Private Sub LoadTeacherReport(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TeacherListMenuItem.Click
        Views.TeacherList.MSFlexGrid1.Clear()
        ' There is one fixed header row plus one row per teacher, plus one more. With 10 teachers
        ' that gives 12 rows, of which rows 1 to 10 are filled below.
        Views.TeacherList.MSFlexGrid1.Rows = ScheduleData.Plan.TeacherCount + 2 : Views.TeacherList.MSFlexGrid1.FixedRows = 1 : Views.TeacherList.MSFlexGrid1.Cols = 3 : Views.TeacherList.MSFlexGrid1.FixedCols = 0
        Views.TeacherList.MSFlexGrid1.set_ColAlignment(0, 2)
        ' Each teacher gets 350 twips of grid height, so 10 teachers give 3500 twips before
        ' conversion to pixels.
        Views.TeacherList.MSFlexGrid1.Height = VB6.TwipsToPixelsY(ScheduleData.Plan.TeacherCount * 350)
        Views.TeacherList.MSFlexGrid1.set_TextMatrix(0, 0, "Sıra No") : Views.TeacherList.MSFlexGrid1.set_TextMatrix(0, 1, "Adı Soyadı") : Views.TeacherList.MSFlexGrid1.set_TextMatrix(0, 2, "Alanı")
        Views.TeacherList.MSFlexGrid1.Top = VB6.TwipsToPixelsY(2000)
        Views.TeacherList.MSFlexGrid1.set_ColWidth(1, 4000) : Views.TeacherList.MSFlexGrid1.set_ColWidth(2, 4000)
        ' Each label and the grid are centred horizontally as (form width minus control width) / 2
        ' in twips. A 12000-twip form and a 4000-twip label give a left of 4000 twips.
        Views.TeacherList.Label3.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.TeacherList.Width) - VB6.PixelsToTwipsX(Views.TeacherList.Label3.Width)) / 2)
        Views.TeacherList.Label4.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.TeacherList.Width) - VB6.PixelsToTwipsX(Views.TeacherList.Label4.Width)) / 2)
        Views.TeacherList.Label5.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.TeacherList.Width) - VB6.PixelsToTwipsX(Views.TeacherList.Label5.Width)) / 2) 'Okul
        Views.TeacherList.Label2.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.TeacherList.Width) - VB6.PixelsToTwipsX(Views.TeacherList.Label2.Width)) / 2)
        Views.TeacherList.Label1.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.TeacherList.Width) - VB6.PixelsToTwipsX(Views.TeacherList.Label1.Width)) / 2)
        Views.TeacherList.MSFlexGrid1.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.TeacherList.Width) - VB6.PixelsToTwipsX(Views.TeacherList.MSFlexGrid1.Width)) / 2)
        ScheduleGrid.set_MergeCol(0, True)
        ' The header line joins the text of Instance's ProvinceBox, AddTextBox and SchoolBox with
        ' single spaces.
        Views.TeacherList.Label5.Text = Instance.ProvinceBox.Text & " " & Instance.AddTextBox.Text & " " & Instance.SchoolBox.Text
        Views.TeacherList.Label2.Text = "Öğretmen Listesi"
        Views.TeacherList.Label7.Text = Instance.TeacherNameBox.Text
        ' Label7 is placed 300 twips below the bottom of the grid, and Label6 directly under
        ' Label7. Both therefore move with the teacher count set above.
        Views.TeacherList.Label7.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Views.TeacherList.MSFlexGrid1.Top) + VB6.PixelsToTwipsY(Views.TeacherList.MSFlexGrid1.Height) + 300)
        Views.TeacherList.Label6.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Views.TeacherList.Label7.Top) + VB6.PixelsToTwipsY(Views.TeacherList.Label7.Height) + 0)
        Dim x As Short
        ' Row x + 1 holds teacher x. Column 0 gets the running number, column 1 gets Subject and
        ' column 2 gets Location. Teachers must hold at least TeacherCount entries.
        For x = 0 To ScheduleData.Plan.TeacherCount - 1
            Views.TeacherList.MSFlexGrid1.set_TextMatrix(x + 1, 0, x + 1)
            Views.TeacherList.MSFlexGrid1.set_TextMatrix(x + 1, 1, ScheduleData.Teachers(x).Subject)
            Views.TeacherList.MSFlexGrid1.set_TextMatrix(x + 1, 2, ScheduleData.Teachers(x).Location)
        Next x
        Views.TeacherList.Show()
    End Sub

End Class
