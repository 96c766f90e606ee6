Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' Rebuilds the entry list with 1-based row numbers. The list is cleared first so that
    ''' Items(index) is the row just added for Courses(index).
    ''' </summary>
    Public Sub RefreshSlotList()
        Dim index As Int16
        FileListView.Items.Clear()
        For index = 0 To Plan.Rows - 1
            FileListView.Items.Add(index + 1)
            FileListView.Items.Item(index).SubItems.Add(Plan.Grades(index).Name)
            FileListView.Items.Item(index).SubItems.Add(Plan.Grades(index).Code)
        Next
        LanguageComboBox.SelectedItem = Plan.Footnote
    End Sub
    ''' <summary>
    ''' Reads every active section record from the random-access file, each 5000 bytes long, into
    ''' Branches. It then counts sections per grade level and totals weekly lessons and lesson
    ''' blocks. Nothing is loaded unless IsLoaded is set, but the section count label is still
    ''' written.
    ''' </summary>
    Public Sub LoadRecords(section As String)
        '&_hesaplarımdaki toplam ders sayılarını hesaplama
        Dim i, count As Int16
        Dim j, k, total As Int32
        Dim weekly As String
        Dim slot As Int32
        Dim kindText As String
        If IsLoaded Then
            Plan.Padding(0) = 0
            Plan.Padding(1) = 0
            Plan.Padding(2) = 0
            Plan.Padding(3) = 0
            BranchListView.Items.Clear()

            FileOpen(1, FilePath, OpenMode.Random, , , 5000)
            Try
            ' Record 1 holds the section count in Names(2). Branches is sized from it, so the
            ' file must not hold more active sections than this number. Record 1 is also scanned
            ' again by the loop.
            FileGet(1, CodeList, 1)
            Plan.BranchCount = CodeList.Names(2)
            If (Plan.BranchCount <> 0) Then ReDim Branches(Plan.BranchCount - 1)
            If Not FilterCombo.Items.Contains("Tümü") Then FilterCombo.Items.Add("Tümü")
            i = 1
            count = 0
            Do While Not EOF(1) 'subeler 
                FileGet(1, CodeList, i)
                ' Names(41) holds the record type and Names(42) marks the record as active. The
                ' position among active section records becomes the Branches index, and the
                ' Update and Save methods below rely on that same order.
                If CodeList.Names(41) = "Şube" And CodeList.Names(42) = "True" Then
                    count = count + 1
                    Branches(count - 1).Initialize()
                    Branches(count - 1).Index = count - 1
                    ' Per-slot fields live in blocks of 50 in Names, starting at offsets 50, 100,
                    ' 150 and so on. Count must stay at or below 50, or one block runs into
                    ' the next.
                    ReDim Branches(count - 1).Ids(Week.Count - 1)
                    ReDim Branches(count - 1).Flags(Week.Count - 1)
                    ReDim Branches(count - 1).Rows(Week.Count - 1)
                    ReDim Branches(count - 1).Names(Week.Count - 1)
                    ReDim Branches(count - 1).Codes(Week.Count - 1)
                    ReDim Branches(count - 1).Labels(Week.Count - 1)
                    ReDim Branches(count - 1).Texts(Week.Count - 1)
                    ReDim Branches(count - 1).Hours(Week.Count - 1)
                    ReDim Branches(count - 1).Counts(Week.Count - 1)
                    ReDim Branches(count - 1).Weights(Week.Count - 1)
                    ReDim Branches(count - 1).Marks(Week.Count - 1)
                    ReDim Branches(count - 1).Locks(Week.Count - 1)
                    For j = 0 To Week.Count - 1
                        Branches(count - 1).Locks(j) = False
                    Next
                    ReDim Branches(count - 1).Offsets(Week.Count - 1)
                    ReDim Branches(count - 1).Visible(Week.Count - 1)
                    ReDim Branches(count - 1).Active(Week.Count - 1)
                    ReDim Branches(count - 1).Keys(Week.Count - 1)
                    For j = 0 To Week.Count - 1
                        Branches(count - 1).Keys(j) = 0
                    Next
                    ReDim Branches(count - 1).Aliases(Week.Count - 1)
                    For j = 0 To Week.Count - 1
                        Branches(count - 1).Aliases(j) = ""
                    Next
                    ReDim Branches(count - 1).Bytes(Week.Count - 1)
                    For j = 0 To Week.Count - 1
                        Branches(count - 1).Bytes(j) = 0
                    Next
                    ReDim Branches(count - 1).Steps(Week.Count - 1)
                    ReDim Branches(count - 1).Limits(Week.Count - 1)
                    ReDim Branches(count - 1).Enabled(Week.Count - 1), Branches(count - 1).BlockStarts(Week.Count - 1)
                    ' Plan.TextColors needs at least as many entries as there are active sections.
                    Branches(count - 1).Tint = Plan.TextColors(count - 1).Tint
                    BranchListView.Items.Add(count)
                    BranchListView.Items.Item(count - 1).SubItems.Add(CodeList.Names(0))
                    BranchListView.Items.Item(count - 1).SubItems.Add(CodeList.Names(1))
                    BranchListView.Items.Item(count - 1).SubItems.Add(CodeList.Names(2))
                    BranchListView.Items.Item(count - 1).SubItems.Add(CodeList.Names(3))
                    Branches(count - 1).Title = CodeList.Names(0)
                    For k = 0 To 49
                        ' Only the exact text "True" or "False" changes availability. Any other
                        ' text leaves the slot at its default of False.
                        If CodeList.Names(50 + k) = "True" Then
                            Branches(count - 1).Active(k) = True
                        End If
                        If CodeList.Names(50 + k) = "False" Then
                            Branches(count - 1).Active(k) = False
                        End If
                    Next

                    For k = 0 To Week.Count - 1
                        If CodeList.Names(50 + k) = "True" Then
                            Branches(count - 1).Active(k) = True
                        End If
                        If CodeList.Names(50 + k) = "False" Then
                            Branches(count - 1).Active(k) = False
                        End If
                    Next
                    Branches(count - 1).Subject = CodeList.Names(1)
                    Branches(count - 1).Kind = CodeList.Names(2)
                    Branches(count - 1).Remark = CodeList.Names(3)
                    kindText = CodeList.Names(2)

                    ' Kind is numeric text, and grade levels 5 to 8 map to Padding(0) to
                    ' Padding(3). For example, a kind of "7" adds to Padding(2). Other kinds
                    ' are counted in none of them.
                    Select Case kindText
                        Case 5
                            Plan.Padding(0) = Plan.Padding(0) + 1
                        Case 6
                            Plan.Padding(1) = Plan.Padding(1) + 1

                        Case 7
                            Plan.Padding(2) = Plan.Padding(2) + 1

                        Case 8
                            Plan.Padding(3) = Plan.Padding(3) + 1

                    End Select
                    k = Branches(count - 1).Kind - Plan.Version

                    Branches(count - 1).Span = 0

                    For j = 0 To Week.Count - 1

                        If CodeList.Names(300 + j) = "True" Then
                            Branches(count - 1).Marks(j) = True
                        Else
                            Branches(count - 1).Marks(j) = False
                        End If
                        Branches(count - 1).Labels(j) = CodeList.Names(100 + j)
                        Branches(count - 1).Texts(j) = CodeList.Names(150 + j)
                        Branches(count - 1).Names(j) = CodeList.Names(200 + j)
                        Branches(count - 1).Codes(j) = CodeList.Names(250 + j)
                        ' Field 350 serves either as a lock flag or as a count. "True" or "False"
                        ' sets Locks, and any other text is read as a count with Locks left False.
                        If CodeList.Names(350 + j) = "True" Then
                            Branches(count - 1).Locks(j) = True
                        Else
                            Branches(count - 1).Locks(j) = False
                        End If
                        If CodeList.Names(350 + j) <> "True" And CodeList.Names(350 + j) <> "False" Then
                            Branches(count - 1).Counts(j) = CodeList.Names(350 + j)
                        End If
                        ' Weights and Hours take only non-boolean text. A "True" or "False" here
                        ' leaves the default of 0.
                        If CodeList.Names(400 + j) <> "True" And CodeList.Names(400 + j) <> "False" Then
                            Branches(count - 1).Weights(j) = CodeList.Names(400 + j)
                        End If
                        If CodeList.Names(450 + j) <> "True" And CodeList.Names(450 + j) <> "False" Then
                            Branches(count - 1).Hours(j) = CodeList.Names(450 + j)
                        End If

                    Next
                End If
                i = i + 1
            Loop
            Finally
                FileClose(1)
            End Try
            BranchComboBox2.Items.Clear()
            BranchFilterComboBox.Items.Clear()
            BranchFilterComboBox.Items.Add("Tüm Şubeler")
            For i = 0 To Plan.BranchCount - 1
                BranchFilterComboBox.Items.Add(Branches(i).Title)
                BranchComboBox2.Items.Add(Branches(i).Title)
            Next
            ShowUnderfilledWarnings("şubelerim")


            '&_Öğretmenler için saat doldurma yüzdelerini yap
            k = 0
            total = 0
            _pendingCount = 0
            j = 0
            ' weekly is text, but + with a numeric operand adds numerically, so it ends up holding
            ' the sum.
            weekly = 0
            For i = 0 To Plan.CourseCount - 1
                '******************************haftalık toplam ders sayısını hesaplıyoruz
                weekly = weekly + Courses(i).Starts(0)

                '******************************ogretmen saatlerini doldurma oranı için gerekli bilgileri hesaplıyoruz
                For slot = 0 To 9
                    If Courses(i).Days(0).Flags(slot) = 1 Then
                        k = k + 1
                    End If
                Next
                For slot = 0 To 9
                    If Courses(i).Days(0).Flags(slot) = 2 Then
                        j = j + 1
                    End If
                Next
            Next
            total = k + j
            ' Blocks per level are multiplied by the number of sections at that level. For
            ' example, 3 ones and 2 twos with 4 level-5 sections give (3+2)*4 = 20.
            _pendingCount = total * Plan.Padding(0)

            ' With ShowBlockCounts set, the label also shows the split between slots marked 1 and slots
            ' marked 2.
            If ShowBlockCounts Then Label5.Text = "Haftalık Toplam Ders Sayısı: " & weekly & " öbek " & k & " " & j Else Label5.Text = "Haftalık Toplam Ders Sayısı: " & weekly


            k = 0
            j = 0
            total = 0
            weekly = 0
            For i = 0 To Plan.CourseCount - 1
                '******************************haftalık toplam ders sayısını hesaplıyoruz
                weekly = weekly + Courses(i).Starts(1)

                '******************************ogretmen saatlerini doldurma oranı için gerekli bilgileri hesaplıyoruz
                For slot = 0 To 9
                    If Courses(i).Days(1).Flags(slot) = 1 Then
                        k = k + 1
                    End If
                Next
                For slot = 0 To 9
                    If Courses(i).Days(1).Flags(slot) = 2 Then
                        j = j + 1
                    End If
                Next
            Next
            total = k + j
            _pendingCount = _pendingCount + total * Plan.Padding(1)

            If ShowBlockCounts Then Label4.Text = "Haftalık Toplam Ders Sayısı: " & weekly & " öbek " & k & " " & j Else Label4.Text = "Haftalık Toplam Ders Sayısı: " & weekly


            k = 0
            j = 0
            weekly = 0
            For i = 0 To Plan.CourseCount - 1
                '******************************haftalık toplam ders sayısını hesaplıyoruz
                weekly = weekly + Courses(i).Starts(2)

                '******************************ogretmen saatlerini doldurma oranı için gerekli bilgileri hesaplıyoruz
                For slot = 0 To 9
                    If Courses(i).Days(2).Flags(slot) = 1 Then
                        k = k + 1
                    End If
                Next
                For slot = 0 To 9
                    If Courses(i).Days(2).Flags(slot) = 2 Then
                        j = j + 1
                    End If
                Next
            Next
            total = k + j
            _pendingCount = _pendingCount + total * Plan.Padding(2)

            If ShowBlockCounts Then Label3.Text = "Haftalık toplam Ders Sayısı: " & weekly & " öbek " & k & " " & j Else Label3.Text = "Haftalık Toplam Ders Sayısı: " & weekly

            k = 0
            j = 0

            weekly = 0
            For i = 0 To Plan.CourseCount - 1
                '******************************haftalık toplam ders sayısını hesaplıyoruz
                weekly = weekly + Courses(i).Starts(3)

                '******************************ogretmen saatlerini doldurma oranı için gerekli bilgileri hesaplıyoruz
                For slot = 0 To 9
                    If Courses(i).Days(3).Flags(slot) = 1 Then
                        k = k + 1
                    End If
                Next
                For slot = 0 To 9
                    If Courses(i).Days(3).Flags(slot) = 2 Then
                        j = j + 1
                    End If
                Next
            Next
            total = k + j
            _pendingCount = _pendingCount + total * Plan.Padding(3)

            If ShowBlockCounts Then Label2.Text = "Haftalık Toplam Ders Sayısı: " & weekly & " öbek " & k & " " & j Else Label2.Text = "Haftalık Toplam Ders Sayısı: " & weekly

            If ShowBlockCounts Then Label1.Text = "Toplam Öbek Sayısı: " & _pendingCount

            'progres barı oluştur
            If _pendingCount <> 0 Then AssignmentProgress.Maximum = _pendingCount
            AssignedCountLabel.Text = _pendingCount

        End If

        ' This shows the count stored in record 1, not the number of records found.
        Label10.Text = "Kayıtlı " & Plan.BranchCount & "  şube bulunmaktadır."
        FillSlotList("şubelerim")
    End Sub
    ''' <summary>
    ''' Writes one availability slot for the teacher named in TeacherComboBox. That text must match
    ''' an active teacher record. foundIndex counts active teacher records in file order, the same
    ''' order as Teachers.
    ''' </summary>
    Public Sub UpdateTeacherField(recordName As String, slot As Int16, value As String)
        Dim recordNumber As Int16

        Dim position As Int16
        Dim foundIndex As Int16
        FileOpen(1, FilePath, OpenMode.Random, , , 5000)

        FileGet(1, CodeList, 1)
        recordNumber = 1
        position = 0
        Do While Not EOF(1)
            FileGet(1, CodeList, recordNumber)
            If CodeList.Names(41) = "Öğretmen" And CodeList.Names(42) = "True" Then

                If CodeList.Names(0) = TeacherComboBox.Text Then
                    foundIndex = position
                    Exit Do
                End If
                position = position + 1
            End If
            recordNumber = recordNumber + 1
        Loop
        'ogretmenlerin atanabilecegi subeler degistirildiginde pgh nin
        'objelerindeki izinli olup olmadıgı bilgisini değiştirmemizin nedeni
        'solda workpanel listesinin doğru olması için. Yani ataması yapıldıktan sonra
        'eğer öğretmenin atanabilirliği sıfırlanmıs olsa öğretmen listesinden silinir
        'dolayısıyla atanamaz.
        Teachers(foundIndex).Flags(slot) = value
        ' Teacher availability uses the same offset 50 block as section availability.
        CodeList.Names(50 + slot) = value
        FilePut(1, CodeList, recordNumber)
        FileClose(1)

    End Sub
    ''' <summary>
    ''' Stores the whole availability table of the section chosen in BranchComboBox2, both in
    ''' Branches and in the file. The Boolean flags are written as "True" or "False", which are
    ''' the spellings LoadRecords reads back.
    ''' </summary>
    Public Sub SaveBranchWeights(recordName As String, ByRef table As FlagTable)
        Dim recordNumber As Int16

        Dim position As Int16
        Dim foundIndex As Int16
        FileOpen(1, FilePath, OpenMode.Random, , , 5000)
        Dim slot As Int16
        FileGet(1, CodeList, 1)
        recordNumber = 1
        position = 0
        Do While Not EOF(1) 'subeler 
            FileGet(1, CodeList, recordNumber)
            If CodeList.Names(41) = "Şube" And CodeList.Names(42) = "True" Then

                If CodeList.Names(0) = BranchComboBox2.Text Then
                    foundIndex = position
                    Exit Do
                End If
                position = position + 1
            End If
            recordNumber = recordNumber + 1
        Loop
        For slot = 0 To Week.Count - 1

            Branches(foundIndex).Active(slot) = table.Flags(slot)

            CodeList.Names(50 + slot) = table.Flags(slot)
        Next
        FilePut(1, CodeList, recordNumber)
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Sets one availability slot of the section chosen in BranchComboBox2. The value must be
    ''' "True" or "False": it is converted to Boolean for Active, and LoadRecords recognises only
    ''' those two spellings.
    ''' </summary>
    Public Sub UpdateBranchField(recordName As String, slot As Int16, value As String)
        Dim recordNumber As Int16

        Dim position As Int16
        Dim foundIndex As Int16
        FileOpen(1, FilePath, OpenMode.Random, , , 5000)

        FileGet(1, CodeList, 1)
        recordNumber = 1
        position = 0
        Do While Not EOF(1) 'subeler 
            FileGet(1, CodeList, recordNumber)
            If CodeList.Names(41) = "Şube" And CodeList.Names(42) = "True" Then

                If CodeList.Names(0) = BranchComboBox2.Text Then
                    foundIndex = position
                    Exit Do
                End If
                position = position + 1
            End If
            recordNumber = recordNumber + 1
        Loop
        Branches(foundIndex).Active(slot) = value
        CodeList.Names(50 + slot) = value
        FilePut(1, CodeList, recordNumber)
        FileClose(1)

    End Sub
    ''' <summary>
    ''' Adds, for each subject and each section it is assigned to, the subject group's lesson total
    ''' for that section's level. Kind minus Version selects the level. For example, with
    ''' Version 5, a kind-7 section reads Totals(2).
    ''' </summary>
    Public Function CountTotalLessons(section As String) As Int32

        Dim subject, branch As Int32
        Dim total As Int32
        total = 0
        For subject = 0 To Plan.AssignmentCount - 1
            For branch = 0 To Plan.BranchCount - 1
                If Assignments(subject).Hides(branch) = True Then
                    total = total + Courses(Assignments(subject).Row).Starts(Branches(branch).Kind - Plan.Version)
                End If
            Next branch
        Next subject

        CountTotalLessons = total
    End Function
    ''' <summary>
    ''' slot runs from 0 to Count, where Count stands for the position after the last hour
    ''' and looks only at the last mark. Inside that range, one marked neighbour is enough.
    ''' </summary>
    Public Function IsEitherNeighborSet(branch As Int32, slot As Int32, day As Int32, hour As Int32, note As String) As Boolean
        Dim result As Boolean
        result = False
        If slot = 0 Then
            If Branches(branch).Marks(1) Then result = True
        Else
            If slot = Week.Count Then
                If Branches(branch).Marks(Week.Count - 1) Then result = True
            Else
                If Branches(branch).Marks(slot - 1) Or Branches(branch).Marks(slot + 1) Then result = True
            End If
        End If
        IsEitherNeighborSet = result
    End Function
    ''' <summary>
    ''' Same edge handling as IsEitherNeighborSet. Inside the range, both neighbours must be marked.
    ''' </summary>
    Public Function AreBothNeighborsSet(branch As Int32, slot As Int32, day As Int32, hour As Int32, note As String) As Boolean
        Dim result As Boolean
        result = False
        If slot = 0 Then
            If Branches(branch).Marks(1) Then result = True
        Else
            If slot = Week.Count Then
                If Branches(branch).Marks(Week.Count - 1) Then result = True
            Else
                If Branches(branch).Marks(slot - 1) Then
                    If Branches(branch).Marks(slot + 1) Then result = True
                End If
            End If
        End If
        AreBothNeighborsSet = result
    End Function
    Public Sub ResetForm()
        Dim slot As Int32
        ' IsLoaded is set before the clicks below so any handler they trigger treats the form as
        ' loaded.
        IsLoaded = True
        ContactGroup.Enabled = True
        AddressGroup.Enabled = True
        PaymentGroup.Enabled = True
        FourthGroupBox.Enabled = True
        FifthGroupBox.Enabled = True
        For slot = 0 To Week.Count - 1
            ' The button arrays are addressed from 1 to Count, one button per slot.
            SlotButtons(slot + 1).Text = ""

            ButtonGroup(slot + 1).Text = ""
        Next
        BranchCodeBox.Text = ""
        BranchNameBox.Text = ""
        ApplyButton3.PerformClick()
        ApplyButton4.PerformClick()

    End Sub
    Public Sub EmptyHandler()
    End Sub

    ''' <summary>
    ''' Labels the grid and starts the distribution timer. The grid must already have at least 5 *
    ''' MaxLoad + 1 rows and 2 + BranchCount or 2 + TeacherCount columns.
    ''' </summary>
    Public Sub StartDistribution()
        Dim day As Int32
        Dim hour As Int16
        Dim column As Int16

        ScheduleGrid.Clear()
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")

        For day = 0 To 4
            For hour = 0 To Plan.MaxLoad - 1
                ' Row 0 is the header. A lesson row is day * MaxLoad + hour + 1, so with 8
                ' hours a day, Wednesday's first hour (day 2) is row 17. Column 0 holds the day
                ' name and column 1 the hour name. Exactly five days are laid out, so Names
                ' needs at least five entries.
                ScheduleGrid.set_TextMatrix(day * Plan.MaxLoad + hour + 1, 1, hour + 1 & ". Saat")
                ScheduleGrid.set_TextMatrix(day * Plan.MaxLoad + hour + 1, 0, Week.Names(day))
            Next 'hour
        Next 'day

        ' Every row of a day carries the same day name so that column 0 can merge them into one
        ' cell.
        ScheduleGrid.set_MergeCol(0, True)
        If BranchColumnRadio.Checked Then
            For column = 0 To Plan.BranchCount - 1
                ' Columns from 2 onward hold either sections or teachers, depending on the radio
                ' choice.
                ScheduleGrid.set_TextMatrix(0, 2 + column, Branches(column).Subject)
            Next
        End If
        If ByTeacherRadio.Checked Then
            For column = 0 To Plan.TeacherCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + column, Teachers(column).Subject)
            Next
        End If
        OverrideCheckBox.Checked = False
        ElapsedSeconds = 0
        IsDistributed = False
        DistributionStatus = "Dağıtılıyor..."
        DistributionTimer.Start()
        ActionButton.Enabled = True
        ' While the timer runs, ActionButton acts as the stop button and StartButton stays
        ' disabled, so distribution cannot be started twice.
        ActionButton.Text = "Durdur"
        Flag29 = True
        AppendLog("Dağıtım başladı...")
        StartButton.Enabled = False

    End Sub
End Class
