Imports ALNENOR

''' <summary>
''' Views, reports and the remaining windows, tried on a data file that holds a finished
''' distribution: two branches of the 5th grade (5-A open on Monday only), two teachers, two
''' courses, built through the add buttons and distributed with Başlat once, then opened again
''' for each test.
''' </summary>
Public Class ViewTests

    ''' <summary>
    ''' Path of the distributed data file. It is built by Distribute on the first call to
    ''' OpenDistributed and shared by every later test in the class, which each work on their own
    ''' copy of it.
    ''' </summary>
    Private Shared distributed As String

    ''' <summary>Acts on the first visible window of type T once it shows and waits in its own
    ''' message loop (a message box it raises while loading is answered first); a failure is kept
    ''' for Check and closes the window.</summary>
    Private Shared failure As Exception

    ''' <summary>
    ''' The timer is armed before the call that opens the window and polls every 50 ms on the UI
    ''' thread. The tick count drops back to zero while no visible T exists or a message box is up,
    ''' so act runs only after three ticks in a row (about 150 ms) with the window showing and
    ''' nothing in front of it.
    ''' </summary>
    Private Shared Sub WhenShown(Of T As Form)(act As Action(Of T))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim ticks = 0
        ' Cleared here so that a failure left over from an earlier WhenShown cannot reach the next
        ' Check.
        failure = Nothing
        AddHandler timer.Tick, Sub()
                                   Dim shown = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                   Dim asking = Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
                                   ticks = If(shown Is Nothing OrElse asking, 0, ticks + 1)
                                   If ticks < 3 Then Exit Sub
                                   ' Stopped before act runs, so act runs once even when it pumps
                                   ' messages and lets further ticks through.
                                   timer.Stop()
                                   Try
                                       act(shown)
                                       ' Act has to close the window. One left visible is reported
                                       ' as a failure, and the Catch then closes it so that the
                                       ' call that opened it can return.
                                       If shown.Visible Then Throw New Exception(shown.Name & " stayed open")
                                   Catch ex As Exception
                                       failure = ex
                                       shown.Close()
                                   End Try
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Rethrows after the call that showed the window has returned. The message carries the whole
    ''' ToString of the kept exception, stack trace included, so the test report points inside act.
    ''' </summary>
    Private Shared Sub Check()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>The main window with a fresh copy of the distributed data file open.</summary>
    Private Shared Function OpenDistributed() As TimetableForm
        ' The distribution runs at most once per test run. The tests after the first only copy its
        ' result.
        If distributed Is Nothing Then distributed = Distribute()
        ' A new Guid in "N" format (32 hex digits, no hyphens) gives each test its own file, so
        ' changes saved by one test never reach another.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "alnenor-" & Guid.NewGuid().ToString("N") & ".hkk")
        IO.File.Copy(distributed, path)
        Dim main = TimetableForm.Instance
        main.Show()
        main.LoadDataFile(path, False, True)
        ' Each test starts on the first tab, whichever tab the shared main window was left on.
        main.MainTabs.SelectedIndex = 0
        ' Messages raised while loading are dropped, so assertions on UiThread.Messages see only
        ' those the test itself causes.
        UiThread.Messages.Clear()
        Return main
    End Function

    ''' <summary>
    ''' Builds the data through the main window's own inputs in a fixed order: branches, teachers
    ''' and courses first, then 5-A's closed hours, then the course assignments, and finally Başlat.
    ''' The file it returns is a copy, so later saves to ScheduleData.FilePath leave it unchanged.
    ''' </summary>
    Private Shared Function Distribute() As String
        Dim main = DataFiles.OpenBlankCopy()
        ' The branch name is the code without its hyphen, so "5-A" becomes "5A", which is the form
        ' the teacher view of the grid shows, as in "5A-MAT".
        For Each branch In {"5-A", "5-B"}
            main.BranchCodeBox.Text = branch
            main.BranchNameBox.Text = branch.Replace("-", "")
            main.BranchComboBox.SelectedIndex = 0
            Click(main, main.AddBranchButton)
        Next
        ' Each entry is "full name|short code", split on the bar.
        For Each teacher In {"Ali Yılmaz|AY", "Ayşe Kaya|AK"}
            main.FullNameBox.Text = teacher.Split("|"c)(0)
            main.ClassNameBox.Text = teacher.Split("|"c)(1)
            main.AreaCombo.Text = "Sınıf"
            main.MaxCourseCombo.SelectedItem = "20"
            Click(main, main.SaveTeacherButton)
        Next
        ' Matematik: 4 hours in two blocks of 2; Türkçe: one block of 2.
        For Each course In {"Matematik|MAT|4", "Türkçe|TRK|2"}
            main.CourseName.Text = course.Split("|"c)(0)
            main.CourseBox.Text = course.Split("|"c)(1)
            ' Item "0" is selected before the hour count from the third field (4 or 2) is typed
            ' into the text.
            main.ClassWeeklyHoursCombo.SelectedItem = "0"
            main.ClassWeeklyHoursCombo.Text = course.Split("|"c)(2)
            main.ClassPeriodCombos(0).SelectedItem = "2"
            ' Only "Matematik|MAT|4" ends in 4, so only Matematik gets a second block of 2. Türkçe
            ' keeps the single block set on the line above.
            If course.EndsWith("4") Then main.ClassPeriodCombos(1).Text = "2"
            Click(main, main.SaveCourseButton)
        Next
        ' 5-A keeps only Monday open, so its four Matematik hours pile up on one day.
        main.MainTabs.SelectedTab = PageOf(main.SlotButtons(1))
        main.BranchComboBox2.SelectedIndex = 0
        For d As Integer = 1 To 4
            For p As Integer = 0 To 6
                ' Button index is d * 10 + p + 1. With d from 1 to 4 and p from 0 to 6 this clicks
                ' buttons 11 to 17, 21 to 27, 31 to 37 and 41 to 47, and leaves d = 0 (buttons 1
                ' to 7) as the only open day.
                main.SlotButtons(d * 10 + p + 1).PerformClick()
            Next
        Next
        ' Item 0 of both combos is paired, then item 1. The later assertions expect this to give
        ' MAT with AY and TRK with AK.
        For course = 0 To 1
            main.MainTabs.SelectedTab = PageOf(main.agc)
            main.ClassComboBox.SelectedIndex = course
            main.CourseComboBox.SelectedIndex = course
            ' Every listed branch is checked, so each course is assigned to both 5-A and 5-B.
            For Each branch As ListViewItem In main.SlotList.Items
                branch.Checked = True
            Next
            main.ComboBox2.SelectedIndex = main.ComboBox2.Items.Count - 1
            Click(main, main.agc)
        Next
        ' Armed before Başlat, because the ReportForm it shows must be closed before the click
        ' returns.
        WhenShown(Of ReportForm)(Sub(f) f.Close())
        Click(main, main.StartButton)
        Check()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "alnenor-distributed-" & Guid.NewGuid().ToString("N") & ".hkk")
        IO.File.Copy(ScheduleData.FilePath, path)
        Return path
    End Function

    ''' <summary>The texts of a grid column below its header row, without the empty ones.</summary>
    Private Shared Function Column(grid As AxMSFlexGridLib.AxMSFlexGrid, col As Integer) As List(Of String)
        ' Row 0 is the header, so rows 1 to Rows - 1 are read. Empty cells are dropped, so the
        ' count is the number of lessons shown.
        Return Enumerable.Range(1, grid.Rows - 1).Select(Function(r) grid.TextMatrix(r, col)).Where(Function(t) t <> "").ToList()
    End Function

    Private Shared Function Rows(list As ListView) As List(Of String)
        ' The first subitem (the item's own text) is skipped, and the remaining subitem texts are
        ' joined with no separator.
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(t) t.Text))).ToList()
    End Function

    ''' <summary>Clicks a control that has no PerformClick (a label, a list) as the mouse does.</summary>
    Private Shared Sub RaiseClick(control As Control)
        ' OnClick is protected, so reflection is used to call it. That raises the control's Click
        ' handlers without any mouse input.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Private Shared Sub ClickLink(link As LinkLabel)
        ' Raises LinkClicked for the first link of the label, as a click on it would.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    <Fact>
    Public Sub GridShowsBranchesOrTeachersWithCodesNamesOrBothForAllOrOne()
        UiThread.Run(Sub()
                         Dim main = OpenDistributed()
                         Dim grid = main.ScheduleGrid
                         Assert.Equal({"5-A", "5-B"}, {grid.TextMatrix(0, 2), grid.TextMatrix(0, 3)})
                         ' 5-A is open on Monday only (rows 1-7): four Matematik and two Türkçe hours.
                         Assert.Equal({"MAT-AY", "MAT-AY", "MAT-AY", "MAT-AY", "TRK-AK", "TRK-AK"}, Column(grid, 2).OrderBy(Function(t) t))
                         ' Range(8, 28) covers rows 8 to 35, the Tuesday to Friday rows, all empty
                         ' for 5-A.
                         Assert.True(Enumerable.Range(8, 28).All(Function(r) grid.TextMatrix(r, 2) = ""))
                         ' With BranchesCheckBox cleared, 5-A's cells keep only the course code,
                         ' for example "MAT-AY" becomes "MAT".
                         main.BranchesCheckBox.Checked = False
                         Assert.Equal({"MAT", "TRK"}, Column(grid, 2).Distinct().OrderBy(Function(t) t))
                         main.BranchesCheckBox.Checked = True
                         ' With IncludeTeachersCheckBox cleared, 5-B's column shows only the
                         ' teacher codes.
                         main.IncludeTeachersCheckBox.Checked = False
                         Assert.Equal({"AK", "AY"}, Column(grid, 3).Distinct().OrderBy(Function(t) t))
                         main.IncludeTeachersCheckBox.Checked = True
                         ' Filtering to 5-B empties 5-A's column and leaves 5-B's six lessons (4
                         ' MAT + 2 TRK).
                         main.BranchFilterComboBox.SelectedItem = "5-B"
                         Assert.Empty(Column(grid, 2))
                         Assert.Equal(6, Column(grid, 3).Count)

                         ' In the teacher view the columns are teachers. Ali Yılmaz teaches 4
                         ' Matematik hours in each branch, hence 8 cells.
                         main.ByTeacherRadio.PerformClick()
                         Assert.True(main.FilterCombo.Enabled)
                         Assert.False(main.BranchFilterComboBox.Enabled)
                         Assert.Equal({"AY", "AK"}, {grid.TextMatrix(0, 2), grid.TextMatrix(0, 3)})
                         Assert.Equal({"5A-MAT", "5B-MAT"}, Column(grid, 2).Distinct().OrderBy(Function(t) t))
                         Assert.Equal(8, Column(grid, 2).Count)
                         main.FilterCombo.SelectedItem = "Ayşe Kaya"
                         Assert.Empty(Column(grid, 2))
                         Assert.Equal({"5A-TRK", "5B-TRK"}, Column(grid, 3).Distinct().OrderBy(Function(t) t))

                         ' Going back to branch columns disables the teacher filter again and
                         ' restores the 5-A header.
                         main.BranchColumnRadio.PerformClick()
                         Assert.False(main.FilterCombo.Enabled)
                         Assert.Equal("5-A", grid.TextMatrix(0, 2))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ReportAfterListsThePileUpsPaintsAClickedRowAndAsksForABetterProgram()
        UiThread.Run(Sub()
                         Dim main = OpenDistributed()
                         Dim grid = main.ScheduleGrid
                         Dim branchRows As List(Of String) = Nothing
                         Dim teacherRows As List(Of String) = Nothing
                         ' Collects the rows of 5-A's column whose back colour equals QBColor(4).
                         ' The ARGB values are compared, so only the colour value matters.
                         Dim red As New List(Of Integer)
                         WhenShown(Of form_report_after)(Sub(report)
                                                              branchRows = Rows(report.BranchList)
                                                              teacherRows = Rows(report.TeacherList)
                                                              ' The first branch row is selected, then clicked,
                                                              ' since the click handler works on the selection.
                                                              report.BranchList.Items(0).Selected = True
                                                              RaiseClick(report.BranchList)
                                                              For row = 1 To 35
                                                                  grid.Row = row
                                                                  grid.Col = 2
                                                                  If grid.CellBackColor.ToArgb() = Drawing.ColorTranslator.FromOle(QBColor(4)).ToArgb() Then red.Add(row)
                                                              Next
                                                              ' Because WhenShown treats a window left open as a
                                                              ' failure, this button must also close the report.
                                                              report.FindBetterButton.PerformClick()
                                                          End Sub)
                         Dim searchOn As Boolean
                         Try
                             main.MenuItem04.PerformClick()
                         Finally
                             ' Read in Finally, so it is taken even if the click throws. It is
                             ' then reset so that no later distribution keeps searching.
                             searchOn = ScheduleData.KeepSearching
                             ScheduleData.KeepSearching = False      ' no later distribution searches on
                         End Try
                         Check()
                         Assert.Equal({"5-A şubesinin Pazartesi günü 4 saat MAT dersi yerleşti. dersi bulunmakta."}, branchRows)
                         Assert.Equal({"Ali Yılmaz in 5-A şubesinde 1 günde (Pazartesi) 4 saat dersi bulunmakta."}, teacherRows)
                         ' The Monday rows of 5-A that hold Matematik turn red.
                         Assert.Equal(Enumerable.Range(1, 7).Where(Function(r) grid.TextMatrix(r, 2) Like "MAT*"), red)
                         Assert.Equal(4, red.Count)
                         ' The flag recorded above shows that FindBetterButton had switched the
                         ' search on.
                         Assert.True(searchOn)
                         Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is form_report_after AndAlso f.Visible)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ReportAfterOnAFileWithoutPileUpsCallsTheProgramIdealAndCloseStopsTheSearch()
        UiThread.Run(Sub()
                         ' A blank file holds no lessons and so no pile-ups.
                         Dim main = DataFiles.OpenBlankCopy()
                         ' Set to True first, so the final assertion shows that closing the report
                         ' switches the search off.
                         ScheduleData.KeepSearching = True
                         Dim searchOn As Boolean = True
                         WhenShown(Of form_report_after)(Sub(report)
                                                              ' Read before closing: with no pile-ups there is no
                                                              ' better program to look for.
                                                              searchOn = report.FindBetterButton.Enabled
                                                              report.CloseButton.PerformClick()
                                                          End Sub)
                         UiThread.Messages.Clear()
                         main.MenuItem04.PerformClick()
                         Check()
                         Assert.Equal({"İdeal bir program oluşturuldu!"}, UiThread.Messages)
                         Assert.False(searchOn)
                         Assert.False(ScheduleData.KeepSearching)
                     End Sub)
    End Sub

    <Fact>
    Public Sub ReportBeforeFindsNoProblemThenNamesTheBranchWithMoreLessonsThanOpenHours()
        UiThread.Run(Sub()
                         Dim main = OpenDistributed()
                         ' The report opens without a message loop of its own, so it can be found
                         ' right after the click without WhenShown.
                         main.MenuItem03.PerformClick()
                         Dim report = Application.OpenForms.OfType(Of report_before)().Single()
                         Assert.Equal({"Bir sorun bulunamadı."}, Rows(report.ResultList))
                         report.Close()
                         ' A third 2-hour course gives 5-A eight lessons for its seven open hours.
                         main.CourseName.Text = "Fen Bilimleri"
                         main.CourseBox.Text = "FEN"
                         main.ClassWeeklyHoursCombo.SelectedItem = "0"
                         main.ClassWeeklyHoursCombo.Text = "2"
                         main.ClassPeriodCombos(0).SelectedItem = "2"
                         Click(main, main.SaveCourseButton)
                         main.MenuItem03.PerformClick()
                         report = Application.OpenForms.OfType(Of report_before)().Single()
                         ' The two spaces after "5-A" are part of the expected text.
                         Assert.Contains("5-A  şubesine açık saat sayısından daha fazla ders atanmış.", Rows(report.ResultList))
                         ' The status line counts every row of the list.
                         Assert.Equal(Rows(report.ResultList).Count & " kayıt bulunmaktadır.", report.StatusLabel.Text)
                         report.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub ReportWindowsShowTheGeneralTimetablesABranchsWeekAndTheTeacherList()
        UiThread.Run(Sub()
                         Dim main = OpenDistributed()
                         Dim seen As New Dictionary(Of String, List(Of String))
                         ' Slot day * 10 + hour stands in its day's and hour's row, day * MaxLoad + hour + 1.
                         Dim load = ScheduleData.Plan.MaxLoad
                         ' With load 7 this keeps 35 slots: 0 to 6, 10 to 16, up to 40 to 46. Slot
                         ' 23 then maps to row 2 * 7 + 3 + 1 = 18.
                         Dim slots = Enumerable.Range(0, 50).Where(Function(s) s Mod 10 < load).ToList()
                         ' Each button opens a ReportView, so a fresh WhenShown is armed before
                         ' each click.
                         For Each button In {main.TeachersReportButton, main.BranchesReportButton}
                             WhenShown(Of ReportView)(Sub(report)
                                                          Dim g = report.ScheduleGrid
                                                          ' Keyed by the window title. The two header cells
                                                          ' come first, then column 2's cell for each slot in
                                                          ' slot order.
                                                          seen(report.TitleLabel.Text) = {g.TextMatrix(0, 2), g.TextMatrix(0, 3)}.Concat(slots.Select(Function(s) g.TextMatrix((s \ 10) * load + s Mod 10 + 1, 2))).ToList()
                                                          report.Close()
                                                      End Sub)
                             Click(main, button)
                             Check()
                         Next
                         Dim teachers = seen("Öğretmenler-Genel Ders Programı")
                         Assert.Equal({"Ali Yılmaz", "Ayşe Kaya"}, teachers.Take(2))
                         Assert.Equal(4, teachers.Where(Function(t) t = "5-A  Matematik").Count())
                         Assert.Equal(4, teachers.Where(Function(t) t = "5-B  Matematik").Count())
                         ' Teacher cells join a slot's name and label with two spaces, read from
                         ' the first teacher's plan.
                         Assert.Equal(slots.Select(Function(s) ScheduleData.Teachers(0).Names(s) & "  " & ScheduleData.Teachers(0).Labels(s)), teachers.Skip(2))
                         ' Branch cells join code and text with "---". An empty slot shows "---"
                         ' alone, which the next check filters out.
                         Assert.Equal(slots.Select(Function(s) ScheduleData.Branches(0).Codes(s) & "---" & ScheduleData.Branches(0).Texts(s)), seen("Şubeler-Genel Ders Programı").Skip(2))
                         Assert.Equal({"5-A", "5-B"}, seen("Şubeler-Genel Ders Programı").Take(2))
                         Assert.Equal({"MAT---AY", "TRK---AK"}, seen("Şubeler-Genel Ders Programı").Skip(2).Where(Function(t) t <> "---").Distinct().OrderBy(Function(t) t))

                         ' One branch's week: the lesson of slot day * 10 + period sits in the day's column, row period + 1.
                         Dim cells As New Dictionary(Of String, String)
                         ' The slots where 5-B (branch index 1) has a lesson.
                         Dim placed = Enumerable.Range(0, 50).Where(Function(s) ScheduleData.Branches(1).Marks(s)).ToList()
                         ' Index -1 means no branch is selected, which produces the "Şube
                         ' seçilmedi." title.
                         For Each branch In {-1, 1}
                             main.BranchComboBox2.SelectedIndex = branch
                             WhenShown(Of ReportView)(Sub(report)
                                                          ' Slot 23, for example, is read from row 4, column
                                                          ' 3.
                                                          cells(report.TitleLabel.Text) = String.Join("|", placed.Select(Function(s) report.ScheduleGrid.TextMatrix(s Mod 10 + 1, s \ 10 + 1)))
                                                          report.Close()
                                                      End Sub)
                             Click(main, main.BranchReportButton)
                             Check()
                         Next
                         Assert.True(cells.ContainsKey("Şube seçilmedi."))
                         Assert.Equal(String.Join("|", placed.Select(Function(s) ScheduleData.Branches(1).Names(s) & vbCrLf & ScheduleData.Branches(1).Labels(s))), cells("5-B Şubesi Ders Programı"))
                         ' The general report that follows carries no branch name over from it.
                         WhenShown(Of ReportView)(Sub(report)
                                                      ' The branch label of the following general report
                                                      ' is recorded, to check it is empty.
                                                      cells(report.TitleLabel.Text) = report.BranchLabel.Text
                                                      report.Close()
                                                  End Sub)
                         Click(main, main.BranchesReportButton)
                         Check()
                         Assert.Equal("", cells("Şubeler-Genel Ders Programı"))

                         ' The teacher list opens without a message loop of its own, so it is
                         ' inspected directly.
                         main.TeacherListMenuItem.PerformClick()
                         Dim list = Views.TeacherList
                         Assert.True(list.Visible)
                         ' The first three rows and three columns, each row joined with "|".
                         Assert.Equal({"Sıra No|Adı Soyadı|Alanı", "1|Ali Yılmaz|Sınıf", "2|Ayşe Kaya|Sınıf"}, Enumerable.Range(0, 3).Select(Function(r) String.Join("|", Enumerable.Range(0, 3).Select(Function(c) list.MSFlexGrid1.TextMatrix(r, c)))))
                         list.Close()
                     End Sub)
    End Sub

    <Fact>
    Public Sub WindowsNothingElseOpensShowFromTheMenuWithTheOpenFilesData()
        UiThread.Run(Sub()
                         Dim main = OpenDistributed()
                         Assert.Equal({"Dağıtım Öncesi Rapor", "Dağıtım Sonrası Rapor", "Öğretmen Kartı", "Gün-Saat Çizelgesi", "Ders Ata", "Dil Seçimi"}, {main.MenuItem03.Text, main.MenuItem04.Text, main.MenuItem05.Text, main.MenuItem06.Text, main.MenuItem07.Text, main.MenuItem08.Text})
                         main.MenuItem05.PerformClick()
                         Assert.True(teacher_card.Instance.Visible)
                         teacher_card.Instance.ExitButton.PerformClick()

                         main.MenuItem06.PerformClick()
                         Dim stress = Application.OpenForms.OfType(Of Stress)().Single()
                         ' The chart's header row holds hours (column 10 is the tenth hour), and
                         ' its first column holds days (row 5 is the fifth).
                         Assert.Equal({"1. Saat", "10. Saat", "Pazartesi", "Cuma"}, {stress.ScheduleGrid.TextMatrix(0, 1), stress.ScheduleGrid.TextMatrix(0, 10), stress.ScheduleGrid.TextMatrix(1, 0), stress.ScheduleGrid.TextMatrix(5, 0)})
                         stress.CloseButton.PerformClick()

                         main.MenuItem07.PerformClick()
                         Dim assign = ders_ata.Instance
                         Assert.Equal({"Ali Yılmaz", "Ayşe Kaya"}, assign.TeacherBox.Items.Cast(Of String))
                         Assert.Equal({"Pazartesi", "Salı", "Çarşamba", "Perşembe", "Cuma"}, assign.DayBox.Items.Cast(Of String))
                         ' Selecting the second teacher fills LessonBox with the course assigned
                         ' to her.
                         assign.TeacherBox.SelectedIndex = 1
                         Assert.Equal("Türkçe", assign.LessonBox.Text)
                         assign.Close()

                         main.MenuItem08.PerformClick()
                         Dim language = Application.OpenForms.OfType(Of frm_language)().Single()
                         ' Pressing OK leaves the main window showing.
                         language.OkButton.PerformClick()
                         Assert.True(main.Visible)
                         language.Close()
                         ' None of the windows opened above raised a message.
                         Assert.Empty(UiThread.Messages)
                     End Sub)
    End Sub

    <Fact>
    Public Sub WebPagesThatCannotLoadEndInTheProgramsOwnMessages()
        UiThread.Run(Sub()
                         Dim main = OpenDistributed()
                         ' The tab holding alq is selected before its links and buttons are used.
                         main.MainTabs.SelectedTab = PageOf(main.alq)
                         ClickLink(main.FirstVideoLink)
                         ClickLink(main.HelpLinkLabel)
                         main.alq.PerformClick()
                         main.alx.PerformClick()
                         ' Each failing action adds exactly one message, in call order: two for
                         ' the links, then one for the server.
                         Assert.Equal({"Tarayıcı açılamadı. Adres: https://www.youtube.com/watch?v=jSVRtqdfW-g", "Tarayıcı açılamadı. Adres: https://help.example/video", "Sunucu yanıt vermedi!"}, UiThread.Messages)

                         UiThread.Messages.Clear()
                         main.CommenterNameBox.Text = "Ali"
                         main.CommenterSurnameBox.Text = ""
                         ' An empty surname stops the send with a prompt.
                         Click(main, main.SendCommentButton)
                         main.CommenterSurnameBox.Text = "Yılmaz"
                         main.CommentTextBox.Text = "Raporlar çok güzel."
                         Click(main, main.SendCommentButton)
                         Assert.Equal({"Lütfen soyadınızı yazınız.", "Görüşünüz bir sorun nedeniyle kaydedilemedi. Tekrar deneyiniz."}, UiThread.Messages)
                         ' The comment text is kept after the failed save, so it can be sent
                         ' again.
                         Assert.Equal("Raporlar çok güzel.", main.CommentTextBox.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub SignInOpensRegisterAndForgotPasswordPagesThatBringItBackWhenClosed()
        UiThread.Run(Sub()
                         Dim login = LoginForm.DefaultInstance
                         login.Show()
                         ' The register window hides the login window, and closing it shows login
                         ' again. The same holds for the forgot-password window below.
                         RaiseClick(login.RegisterLabel)
                         Dim register = Application.OpenForms.OfType(Of Form_Add_User)().Single()
                         Assert.False(login.Visible)
                         register.Close()
                         Assert.True(login.Visible)
                         RaiseClick(login.ForgotPasswordLabel)
                         Dim forgot = Application.OpenForms.OfType(Of Form_Şİfremi_Unuttum)().Single()
                         Assert.False(login.Visible)
                         forgot.Close()
                         Assert.True(login.Visible)
                         ' DefaultInstance is shared, so it is hidden again for later tests.
                         login.Hide()
                     End Sub)
    End Sub
End Class
