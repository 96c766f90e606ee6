Imports ALNENOR

''' <summary>Building the timetable: fixing lessons by hand, the automatic distribution, stopping, resetting and watching it.</summary>
Public Class DistributionTests

    ''' <summary>Opens a blank copy and fills it through the add buttons: teachers, branches of the
    ''' first grade, courses split into the blocks given, assignments (teacher, course, branches;
    ''' hours = the course's hours in each branch).</summary>
    Private Shared Function OpenSchool(teachers As String(), branches As String(), courses As (Name As String, Blocks As Integer())(), assignments As (Teacher As Integer, Course As Integer, Branches As Integer())()) As TimetableForm
        Dim main = DataFiles.OpenBlankCopy()
        For Each name In teachers
            main.FullNameBox.Text = name
            main.ClassNameBox.Text = name.Substring(0, 3).ToUpperInvariant()
            main.AreaCombo.Text = "Matematik"
            main.MaxCourseCombo.SelectedItem = "30"
            Click(main, main.SaveTeacherButton)
        Next
        For Each name In branches
            main.BranchCodeBox.Text = name
            main.BranchNameBox.Text = name.Replace(" ", "")
            main.BranchComboBox.SelectedIndex = 0
            Click(main, main.AddBranchButton)
        Next
        For Each course In courses
            EditingTests.AddCourse(main, course.Name, course.Name.Substring(0, 3).ToUpperInvariant(), course.Blocks)
        Next
        For Each assignment In assignments
            main.MainTabs.SelectedTab = PageOf(main.agc)
            main.ClassComboBox.SelectedIndex = assignment.Teacher
            main.CourseComboBox.SelectedIndex = assignment.Course
            For index = 0 To main.SlotList.Items.Count - 1
                main.SlotList.Items(index).Checked = assignment.Branches.Contains(index)
            Next
            main.ComboBox2.SelectedIndex = courses(assignment.Course).Blocks.Sum() * assignment.Branches.Length
            Click(main, main.agc)
        Next
        UiThread.Messages.Clear()
        Return main
    End Function

    ''' <summary>Two branches of the 5th grade, three teachers, four courses: 7 lessons a week in each branch.</summary>
    Private Shared Function OpenSmallSchool() As TimetableForm
        Return OpenSchool({"Ayşe Yılmaz", "Mehmet Demir", "Zeynep Kaya"}, {"5 A", "5 B"},
                          {("Matematik", {2}), ("Türkçe", {2}), ("Fen Bilimleri", {1}), ("İngilizce", {2})},
                          {(0, 0, {0, 1}), (1, 1, {0, 1}), (2, 2, {0, 1}), (2, 3, {0, 1})})
    End Function

    ''' <summary>Shows the timetable page's grid with a column per branch, as the view options do.</summary>
    Private Shared Sub ShowBranches(main As TimetableForm)
        main.MainTabs.SelectedTab = PageOf(main.ScheduleGrid)
        main.OverrideCheckBox.Checked = True
        main.BranchColumnRadio.PerformClick()
    End Sub

    ''' <summary>Presses key on the grid cell at row and column, as the user does.</summary>
    Private Shared Sub PressOnCell(main As TimetableForm, row As Integer, column As Integer, key As Keys)
        main.MainTabs.SelectedTab = PageOf(main.ScheduleGrid)
        main.ScheduleGrid.Row = row
        main.ScheduleGrid.Col = column
        GetType(AxMSFlexGridLib.AxMSFlexGrid).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.ScheduleGrid, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>Runs action on the modal dialog of type T as soon as it shows, then closes it.</summary>
    Private Shared Sub OnDialog(Of T As Form)(action As Action(Of T))
        Dim driver As New Timer With {.Interval = 20}
        AddHandler driver.Tick, Sub()
                                    Dim dialog = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                                    If dialog Is Nothing Then Return
                                    driver.Stop()
                                    Try
                                        action(dialog)
                                    Finally
                                        dialog.Close()
                                    End Try
                                End Sub
        driver.Start()
    End Sub

    ''' <summary>Fixes lesson (the dialog's row: teacher and course) on the free grid cell at row and column.</summary>
    Private Shared Sub FixLesson(main As TimetableForm, row As Integer, column As Integer, lesson As Integer)
        OnDialog(Of LessonAssignForm)(Sub(dialog)
                                          dialog.TeacherComboBox.SelectedIndex = lesson
                                          dialog.AssignButton.PerformClick()
                                      End Sub)
        PressOnCell(main, row, column, Keys.Enter)
    End Sub

    ''' <summary>The texts of the program's report window (ShowMessage), which is closed as it opens.</summary>
    Private Shared ReadOnly Reports As New List(Of String)
    Private Shared WithEvents ReportCloser As Timer

    Private Shared Sub WatchReports()
        Reports.Clear()
        If ReportCloser Is Nothing Then ReportCloser = New Timer With {.Interval = 20, .Enabled = True}
    End Sub

    Private Shared Sub ReportCloser_Tick(sender As Object, e As EventArgs) Handles ReportCloser.Tick
        For Each report In Application.OpenForms.OfType(Of ReportForm).Where(Function(f) f.Visible).ToList()
            Reports.Add(report.ReportTextBox.Text)
            report.Close()
        Next
    End Sub

    ''' <summary>Presses Start on the distribution page, answering Yes to its questions, and waits
    ''' (bounded) for the run to end. Timers start and stop on the UI thread only: Mono's timer
    ''' list is not safe to change from another thread.</summary>
    Private Shared Sub Distribute(main As TimetableForm, Optional stopAfter As Integer = 20000)
        UiThread.Run(Sub()
                         WatchReports()
                         Dim watchdog As New Timer With {.Interval = stopAfter}
                         AddHandler watchdog.Tick, Sub()
                                                       watchdog.Stop()
                                                       Click(main, main.ActionButton)
                                                   End Sub
                         watchdog.Start()
                         Try
                             Click(main, main.StartButton)
                         Finally
                             watchdog.Stop()
                         End Try
                     End Sub, DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
    End Sub

    ''' <summary>Cells of branch b holding a lesson: (slot, assignment).</summary>
    Private Shared Function Lessons(b As Integer) As (Slot As Integer, Assignment As Integer)()
        Dim branch = ScheduleData.Branches(b)
        Return Enumerable.Range(0, 50).Where(Function(s) branch.Marks(s)).Select(Function(s) (s, CInt(branch.Weights(s)))).ToArray()
    End Function

    ''' <summary>The grid cells below the header row and right of the day and hour columns that show a text.</summary>
    Private Shared Function FilledCells(main As TimetableForm) As (Row As Integer, Col As Integer)()
        Dim grid = main.ScheduleGrid
        Return (From row In Enumerable.Range(1, grid.Rows - 1) From col In Enumerable.Range(2, grid.Cols - 2) Where grid.TextMatrix(row, col) <> "" Select (row, col)).OrderBy(Function(cell) cell).ToArray()
    End Function

    ''' <summary>A finished timetable: no teacher in two branches in one hour, the teachers' own
    ''' tables agree with the branches', each assignment has all its hours in each of its branches.</summary>
    Private Shared Sub AssertTimetableHolds()
        Dim taken As New HashSet(Of (Integer, Integer))
        For b = 0 To ScheduleData.Plan.BranchCount - 1
            For Each lesson In Lessons(b)
                Dim teacher = ScheduleData.Assignments(lesson.Assignment).Hours
                Assert.True(taken.Add((teacher, lesson.Slot)), $"teacher {teacher} twice at hour {lesson.Slot}")
                Assert.True(ScheduleData.Branches(b).Active(lesson.Slot), $"branch {b} closed at hour {lesson.Slot}")
                Assert.True(ScheduleData.Teachers(teacher).Marks(lesson.Slot), $"teacher {teacher} free at {lesson.Slot}")
            Next
        Next
        For t = 0 To ScheduleData.Plan.TeacherCount - 1
            Dim teacher = t
            Assert.Equal(taken.Where(Function(x) x.Item1 = teacher).Count(), Enumerable.Range(0, 50).Count(Function(s) ScheduleData.Teachers(teacher).Marks(s)))
        Next
        For a = 0 To ScheduleData.Plan.AssignmentCount - 1
            Dim style = ScheduleData.Assignments(a)
            For b = 0 To ScheduleData.Plan.BranchCount - 1
                Dim assignment = a
                Dim wanted = If(style.Hides(b), ScheduleData.Courses(style.Row).Starts(ScheduleData.Branches(b).Kind - ScheduleData.Plan.Version), 0)
                Assert.Equal(wanted, Lessons(b).Count(Function(x) x.Assignment = assignment))
            Next
        Next
    End Sub

    ' ---- fixing one lesson at a branch and hour ----

    <Fact>
    Public Sub EnterOnAFreeCellFixesTheChosenLessonThere()
        UiThread.Run(Sub()
                         Dim main = OpenSmallSchool()
                         ShowBranches(main)
                         Dim shown As String = ""
                         OnDialog(Of LessonAssignForm)(Sub(dialog)
                                                           shown = dialog.FirstTextBox.Text & " " & dialog.DayComboBox.Text & " " & dialog.SecondTextBox.Text & ": " & String.Join(", ", dialog.TeacherComboBox.Items.Cast(Of String))
                                                           dialog.TeacherComboBox.SelectedIndex = 0
                                                           dialog.AssignButton.PerformClick()
                                                       End Sub)
                         PressOnCell(main, 9, 3, Keys.Enter)
                         Assert.Equal("5 B Salı 2. saat: Ayşe Yılmaz (Matematik), Mehmet Demir (Türkçe), Zeynep Kaya (Fen Bilimleri), Zeynep Kaya (İngilizce)", shown)
                         Assert.Empty(UiThread.Messages)
                         Assert.Equal({(11, 0), (12, 0)}, Lessons(1))
                         Assert.True(ScheduleData.Branches(1).Locks(11) And ScheduleData.Branches(1).Locks(12))
                         Assert.Equal("MAT-AYŞ", main.ScheduleGrid.TextMatrix(9, 3))
                         Assert.Equal("MAT-AYŞ", main.ScheduleGrid.TextMatrix(10, 3))
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Equal({(11, 0), (12, 0)}, Lessons(1))
                         Assert.Empty(Lessons(0))
                         Assert.True(ScheduleData.Teachers(0).Marks(11) And ScheduleData.Teachers(0).Selected(12))
                         ' A teacher added then leaves the lesson where the branch view shows it.
                         EditingTests.AddTeachers(main, "Can Arslan")
                         Assert.Equal("MAT-AYŞ", main.ScheduleGrid.TextMatrix(9, 3))
                     End Sub)
    End Sub

    <Fact>
    Public Sub FixingRefusesTakenHoursFullQuotasAndClosedHours()
        UiThread.Run(Sub()
                         Dim main = OpenSmallSchool()
                         ShowBranches(main)
                         FixLesson(main, 1, 2, 2)            ' Fen Bilimleri, 5 A, Monday 1st hour
                         FixLesson(main, 3, 2, 0)            ' Matematik, 5 A, Monday 3rd-4th hours
                         Assert.Empty(UiThread.Messages)
                         PressOnCell(main, 1, 2, Keys.Space) ' the hour is taken
                         FixLesson(main, 5, 2, 2)            ' Fen Bilimleri's one hour is already there
                         FixLesson(main, 3, 3, 0)            ' Ayşe Yılmaz teaches 5 A then
                         FixLesson(main, 1, 3, 2)            ' Zeynep Kaya teaches Fen Bilimleri in 5 A then
                         FixLesson(main, 1, 3, 3)            ' and so cannot teach İngilizce in 5 B
                         FixLesson(main, 7, 3, 1)            ' a double lesson in the day's last hour
                         Assert.Equal({"5 A  şubesinin Pazartesi  günü  1.  saati dolu!",
                                       "5 A şubesine Fen Bilimleri dersine ait kotası doldu.",
                                       "Ayşe Yılmaz için 3. saatte sabit atanan ders bulunmaktadır.",
                                       "Zeynep Kaya'ın bu dersi dolu!",
                                       "Zeynep Kaya için 1. saati dolu.",
                                       "5 B  şubesi için: Şubenin bu saati açık değil!"}, UiThread.Messages)
                         Assert.Equal(3, Lessons(0).Length)
                         Assert.Empty(Lessons(1))
                     End Sub)
    End Sub

    ' ---- deleting all fixed lessons ----

    <Fact>
    Public Sub DeletingAllFixedLessonsEmptiesTheGridAndTheFile()
        UiThread.Run(Sub()
                         Dim main = OpenSmallSchool()
                         ShowBranches(main)
                         FixLesson(main, 1, 2, 2)
                         OnDialog(Of LessonAssignForm)(Sub(dialog) dialog.DeleteAllButton.PerformClick())
                         PressOnCell(main, 2, 3, Keys.Enter)
                         Assert.Equal({"Silindi!"}, UiThread.Messages)
                         Assert.Empty(Lessons(0))
                         Assert.Equal("", main.ScheduleGrid.TextMatrix(1, 2))
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Empty(Lessons(0))
                         Assert.Equal(0, ScheduleData.Assignments(2).Span)
                     End Sub)
    End Sub

    ' ---- automatic distribution ----

    <Fact>
    Public Sub StartDistributesTheWholeTimetableAndStoresIt()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub() main = OpenSmallSchool())
        Distribute(main)
        UiThread.Run(Sub()
                         Assert.Equal({"Dağıtım tamamlandı."}, Reports)
                         Assert.Equal("Dağıtım işlemi tamamlandı.", main.InfoLabel1.Text)
                         Assert.Equal("1.  deneme", main.AttemptsLabel.Text)
                         Assert.Equal("Dağıtımı Sıfırla", main.ActionButton.Text)
                         Assert.True(main.StartButton.Enabled)
                         AssertTimetableHolds()
                         Dim placed = Lessons(0).Concat(Lessons(1)).ToArray()
                         Assert.Equal(14, placed.Length)
                         ' The Program page shows each lesson in its hour's row (day * MaxLoad + hour + 1), in
                         ' its branch's column, then in its teacher's column, with no filter picked by hand.
                         Dim rowOf = Function(slot As Integer) (slot \ 10) * ScheduleData.Plan.MaxLoad + slot Mod 10 + 1
                         Assert.Equal(Enumerable.Range(0, 2).SelectMany(Function(b) Lessons(b).Select(Function(x) (rowOf(x.Slot), b + 2))).OrderBy(Function(cell) cell), FilledCells(main))
                         main.MainTabs.SelectedTab = PageOf(main.ScheduleGrid)
                         main.ByTeacherRadio.PerformClick()
                         Assert.Equal(placed.Select(Function(x) (rowOf(x.Slot), ScheduleData.Assignments(x.Assignment).Hours + 2)).OrderBy(Function(cell) cell), FilledCells(main))
                         main.BranchColumnRadio.PerformClick()
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.True(ScheduleData.IsDistributed)
                         Assert.Equal(placed, Lessons(0).Concat(Lessons(1)).ToArray())
                         AssertTimetableHolds()
                         main.MainTabs.SelectedTab = main.EighthTab
                         main.AssignmentList.Items(3).Selected = True
                     End Sub)
        ' Deleting an assignment after the OK to the warning deletes the distributed timetable, and
        ' the file keeps no distribution for Durdur to restore.
        UiThread.Run(Sub() main.agb.PerformClick(), DialogResult.Yes, DialogResult.OK)
        UiThread.Run(Sub()
                         Assert.False(ScheduleData.IsDistributed)
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Equal("Ders dağıtımı başlamadı.", main.InfoLabel1.Text)
                         Assert.False(ScheduleData.Plan.HasSavedDistribution)
                         Assert.Empty(Lessons(0).Concat(Lessons(1)))
                     End Sub)
    End Sub

    ''' <summary>A school as full as a real one: six branches with 33 of their 35 hours taught, in
    ''' single and double lessons, by eight teachers of 24 hours (the second 30). A run must end with no teacher busy at an hour that holds another teacher's
    ''' lesson.</summary>
    <Fact>
    Public Sub RunsInAFullSchoolEndWithEveryLessonInPlace()
        Dim main As TimetableForm = Nothing
        Dim abc = {0, 1, 2}, def = {3, 4, 5}, all = {0, 1, 2, 3, 4, 5}
        UiThread.Run(Sub() main = OpenSchool({"Ayşe Yılmaz", "Mehmet Demir", "Zeynep Kaya", "Ali Çelik", "Fatma Şahin", "Emre Aydın", "Elif Öztürk", "Can Arslan"},
                                             {"5 A", "5 B", "5 C", "5 D", "5 E", "5 F"},
                                             {("Matematik", {2, 2, 1}), ("Türkçe", {2, 2, 2}), ("Fen Bilimleri", {2, 2}), ("Sosyal Bilgiler", {2, 1}),
                                              ("İngilizce", {2, 1}), ("Din Kültürü", {2}), ("Görsel Sanatlar", {1, 1}), ("Müzik", {1, 1}),
                                              ("Beden Eğitimi", {2}), ("Bilişim", {2}), ("Teknoloji", {2})},
                                             {(0, 0, abc), (0, 3, abc), (1, 0, def), (1, 3, def), (1, 9, def), (2, 1, abc), (2, 5, abc), (3, 1, def),
                                              (3, 5, def), (4, 2, all), (5, 4, all), (5, 9, abc), (6, 6, all), (6, 7, all), (7, 8, all), (7, 10, all)}))
        For attempt = 1 To 10
            Distribute(main)
            UiThread.Run(Sub()
                             Assert.Equal({"Dağıtım tamamlandı."}, Reports)
                             AssertTimetableHolds()
                         End Sub)
        Next
    End Sub

    ''' <summary>The Program page with one box checked, in the branch view and in the teacher view, shows the fixed
    ''' Matematik of 5 A on both Monday hours, in 5 A's column and in Ayşe's.</summary>
    Private Shared Sub ShowsFixedMatematikWithEachBoxAlone(main As TimetableForm)
        main.MainTabs.SelectedTab = PageOf(main.ScheduleGrid)
        For Each view In {(main.BranchColumnRadio, "AYŞ"), (main.ByTeacherRadio, "5A")}
            view.Item1.PerformClick()
            main.IncludeTeachersCheckBox.Checked = False      ' Öğretmenler (Şubeler) alone
            Assert.Equal({view.Item2, view.Item2}, {main.ScheduleGrid.TextMatrix(1, 2), main.ScheduleGrid.TextMatrix(2, 2)})
            main.IncludeTeachersCheckBox.Checked = True
            main.BranchesCheckBox.Checked = False             ' Dersler alone
            Assert.Equal({"MAT", "MAT"}, {main.ScheduleGrid.TextMatrix(1, 2), main.ScheduleGrid.TextMatrix(2, 2)})
            main.BranchesCheckBox.Checked = True
        Next
        main.BranchColumnRadio.PerformClick()
    End Sub

    <Fact>
    Public Sub KeepsFixedLessonsWhereTheyAre()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub()
                         main = OpenSmallSchool()
                         ShowBranches(main)
                         FixLesson(main, 15, 2, 1)     ' Türkçe, 5 A, Wednesday 1st-2nd hours
                         FixLesson(main, 1, 2, 0)      ' Matematik, 5 A, Monday 1st-2nd hours
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         ShowsFixedMatematikWithEachBoxAlone(main)
                     End Sub)
        Distribute(main)
        UiThread.Run(Sub()
                         Assert.Equal({"Dağıtım tamamlandı."}, Reports)
                         Assert.Contains((20, 1), Lessons(0))
                         Assert.Contains((21, 1), Lessons(0))
                         Assert.Contains((0, 0), Lessons(0))
                         Assert.Contains((1, 0), Lessons(0))
                         AssertTimetableHolds()
                         ' The teacher view shows them in their teachers' columns, after the run and after a reopen.
                         For Each reopen In {False, True}
                             If reopen Then main.LoadDataFile(ScheduleData.FilePath, False, True)
                             ShowsFixedMatematikWithEachBoxAlone(main)
                             main.MainTabs.SelectedTab = PageOf(main.ScheduleGrid)
                             main.ByTeacherRadio.PerformClick()
                             Assert.Equal({"5A-MAT", "5A-MAT", "5A-TÜR", "5A-TÜR"}, {main.ScheduleGrid.TextMatrix(1, 2), main.ScheduleGrid.TextMatrix(2, 2), main.ScheduleGrid.TextMatrix(15, 3), main.ScheduleGrid.TextMatrix(16, 3)})
                         Next
                         main.FilterCombo.SelectedIndex = 1    ' Ayşe Yılmaz alone
                         Assert.Equal("5A-MAT", main.ScheduleGrid.TextMatrix(1, 2))
                     End Sub)
    End Sub

    <Fact>
    Public Sub StartRefusesATeacherWithMoreLessonsThanOpenHours()
        UiThread.Run(Sub()
                         Dim main = OpenSchool({"Ayşe Yılmaz", "Mehmet Demir"}, {"5 A", "5 B"},
                                               {("Matematik", {2}), ("Türkçe", {2}), ("Fen Bilimleri", {2}), ("Müzik", {1})},
                                               {(0, 0, {0, 1}), (0, 2, {0, 1}), (1, 1, {0, 1}), (1, 3, {0, 1})})
                         main.MainTabs.SelectedTab = PageOf(main.apu)
                         main.TeacherComboBox.SelectedIndex = 0
                         For Each day In {main.apu, main.apv, main.apw, main.apx}
                             day.PerformClick()         ' closes Tuesday to Friday: 7 open hours for 8 lessons
                         Next
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         WatchReports()
                         Click(main, main.StartButton)
                         Assert.Equal({"Atanmamış dersler bulunmaktadır. (Atanmamış derslere Dağılım Dengesi sekmesinden bakılabilir.) Yine de devam etmek istiyor musunuz?",
                                       "Ayşe Yılmaz  öğretmenine açık saat sayısından daha fazla ders atanmış. Bu öğretmenin açık-kapalı saatlerini kontrol ediniz."}, UiThread.Messages)
                         Assert.Empty(Reports)
                         Assert.True(main.StartButton.Enabled)
                         Assert.Empty(Lessons(0))
                     End Sub, DialogResult.Yes)
    End Sub

    <Fact>
    Public Sub StartAsksBeforeRedistributingAndStopsOnNo()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub() main = OpenSmallSchool())
        Distribute(main)
        UiThread.Run(Sub()
                         Dim placed = Lessons(0)
                         Click(main, main.StartButton)
                         Assert.Equal({"Dağıtılmış Programınız bulunmaktadır. Yine de devam etmek istiyor musunuz?"}, UiThread.Messages)
                         Assert.Equal(placed, Lessons(0))
                     End Sub, DialogResult.No)
    End Sub

    ' ---- stop, reset, watch ----

    ''' <summary>Two teachers open on Monday only who both teach 5 A four hours, Mehmet 5 B two more:
    ''' the checks let it through, but no attempt can place it, so the run goes on until it is stopped.</summary>
    Private Shared Function OpenStuckSchool() As TimetableForm
        Dim main = OpenSchool({"Ayşe Yılmaz", "Mehmet Demir"}, {"5 A", "5 B"},
                              {("Matematik", {2}), ("Türkçe", {2}), ("Fen Bilimleri", {2}), ("Müzik", {2})},
                              {(0, 0, {0}), (0, 2, {0}), (1, 1, {0}), (1, 3, {0, 1})})
        main.MainTabs.SelectedTab = PageOf(main.apu)
        For teacher = 0 To 1
            main.TeacherComboBox.SelectedIndex = teacher
            For Each day In {main.apu, main.apv, main.apw, main.apx}
                day.PerformClick()
            Next
        Next
        main.LoadDataFile(ScheduleData.FilePath, False, True)
        UiThread.Messages.Clear()
        Return main
    End Function

    <Fact>
    Public Sub ARunThatCannotFinishCanBeWatchedAndStopped()
        Dim main As TimetableForm = Nothing
        Dim seen As New List(Of (Clock As String, Attempts As String, Drawn As Integer))
        Dim refused As String = Nothing
        UiThread.Run(Sub()
                         main = OpenStuckSchool()
                         ShowBranches(main)
                     End Sub)
        Dim look As New Timer With {.Interval = 250}
        AddHandler look.Tick, Sub()
                                  If main.ActionButton.Text <> "Durdur" OrElse Not main.ActionButton.Enabled Then Return
                                  main.OverrideCheckBox.Checked = True
                                  If refused Is Nothing Then
                                      Click(main, main.agc)       ' adding an assignment meanwhile
                                      refused = UiThread.Messages.Last()
                                  End If
                                  seen.Add((main.ElapsedTimeLabel.Text, main.AttemptsLabel.Text, Enumerable.Range(1, 35).Count(Function(row) main.ScheduleGrid.TextMatrix(row, 2) <> "")))
                              End Sub
        UiThread.Run(Sub() look.Start())
        Distribute(main, 2500)
        UiThread.Run(Sub()
                         look.Stop()
                         Assert.True(seen.Max(Function(x) x.Drawn) > 0, String.Join(";", seen))
                         Assert.True(seen.Last().Clock <> "00:00:00", String.Join(";", seen))
                         Assert.Matches("^\d+\.  deneme$", seen.Last().Attempts)
                         Assert.NotEqual("1.  deneme", seen.Last().Attempts)
                         Assert.Equal("Ders dağıtımı sürerken bu işlem yapılamaz. Lütfen önce dağıtımı durdurunuz.", refused)
                         Assert.Empty(Reports)
                         Assert.Equal("Ders dağıtımı başlamadı.", main.InfoLabel1.Text)
                         Assert.Equal("00:00:00", main.ElapsedTimeLabel.Text)
                         Assert.True(main.StartButton.Enabled)
                         Assert.Empty(Lessons(0))
                         Click(main, main.ProgressButton)
                         Assert.Matches("^(Ayşe Yılmaz|Mehmet Demir) öğretmenine, 5 A şubesine [12] saatlik (Matematik|Türkçe|Fen Bilimleri|Müzik) dersi eklenirken\.\.\.$", UiThread.Messages.Single())
                     End Sub)
    End Sub

    <Fact>
    Public Sub DurdurOnASecondRunRestoresTheStoredTimetable()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub() main = OpenSmallSchool())
        Distribute(main)
        Dim stored As (Integer, Integer)() = Nothing
        UiThread.Run(Sub() stored = Lessons(0).Concat(Lessons(1)).ToArray())
        Dim stopper As New Timer With {.Interval = 1}
        AddHandler stopper.Tick, Sub()
                                     If main.ActionButton.Text <> "Durdur" Then Return
                                     stopper.Stop()
                                     Click(main, main.ActionButton)
                                 End Sub
        ' The second run searches for a better program, as the report's "Daha İyi Bir Program Ara"
        ' leaves it; Durdur ends that run too. A run still searching after 10 s is let end, so that
        ' the test fails instead of hanging.
        ScheduleData.KeepSearching = True
        Dim searchedOn = False
        Dim guard As New Timer With {.Interval = 10000}
        AddHandler guard.Tick, Sub()
                                   guard.Stop()
                                   searchedOn = ScheduleData.KeepSearching
                                   ScheduleData.KeepSearching = False
                               End Sub
        UiThread.Run(Sub()
                         stopper.Start()
                         guard.Start()
                     End Sub)
        Distribute(main)
        UiThread.Run(Sub()
                         guard.Stop()
                         Assert.False(searchedOn)
                         Assert.Contains("Başarılı en son dağıtım geri yüklendi.", Reports)
                         Assert.Equal(stored, Lessons(0).Concat(Lessons(1)).ToArray())
                         Assert.Equal("Dağıtımı Sıfırla", main.ActionButton.Text)
                         AssertTimetableHolds()
                     End Sub)
    End Sub

    <Fact>
    Public Sub ResetDeletesTheDistributedTimetableAfterConfirming()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub() main = OpenSmallSchool())
        Distribute(main)
        UiThread.Run(Sub()
                         Dim placed = Lessons(0)
                         Click(main, main.ActionButton)
                         Assert.Equal(placed, Lessons(0))
                     End Sub, DialogResult.No)
        UiThread.Run(Sub()
                         Click(main, main.ActionButton)
                         Assert.Equal({"Dağıtılmış programınız kalıcı olarak silecektir! Devam etmek istiyor musunuz?"}, UiThread.Messages)
                         Assert.Empty(Lessons(0))
                         Assert.Empty(Lessons(1))
                         Assert.Equal("", main.ScheduleGrid.TextMatrix(1, 2))
                         Assert.Equal("Ders dağıtımı başlamadı.", main.InfoLabel1.Text)
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.False(ScheduleData.IsDistributed)
                         Assert.Empty(Lessons(0))
                     End Sub, DialogResult.Yes)
    End Sub
End Class
