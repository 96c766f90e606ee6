Imports ALNENOR

''' <summary>
''' Editing the school's data in the main window, as a user does it: school settings, password
''' checks, teachers, branches, courses, their open hours and the assignments. Every change goes
''' to the data file at once.
''' </summary>
Public Class EditingTests

    ''' <summary>
    ''' Yellow from the VB6 QBColor palette, converted to a .NET color; Hours compares each button's
    ''' BackColor with it to tell open hours from closed ones.
    ''' </summary>
    Private Shared ReadOnly Open As Drawing.Color = Drawing.ColorTranslator.FromOle(QBColor(14))

    ''' <summary>Opens a blank copy and adds the teachers named, 6 lessons each, on the Öğretmenler page.</summary>
    Private Shared Function OpenWithTeachers(ParamArray names() As String) As TimetableForm
        ' Adding teachers switches the form to the teacher page, and the blank copy becomes the
        ' file that every later change is written to.
        Dim main = AddTeachers(DataFiles.OpenBlankCopy(), names)
        ' Setup messages are cleared, so a test's assertions on UiThread.Messages see only the
        ' messages its own clicks raise.
        UiThread.Messages.Clear()
        Return main
    End Function

    ''' <summary>
    ''' Fills and saves the teacher form once per name, always with the area "Matematik" and a limit
    ''' of 6. Called with no names, it only switches to the teacher page, which the limit test
    ''' relies on.
    ''' </summary>
    Friend Shared Function AddTeachers(main As TimetableForm, ParamArray names() As String) As TimetableForm
        main.MainTabs.SelectedTab = main.FourthTab
        For Each name In names
            main.FullNameBox.Text = name
            ' The short name is the first three characters, so "Mehmet Demir" gives "Meh", as
            ' asserted later. A name shorter than three characters makes Substring throw.
            main.ClassNameBox.Text = name.Substring(0, 3)
            main.AreaCombo.Text = "Matematik"
            main.MaxCourseCombo.SelectedItem = "6"
            main.SaveTeacherButton.PerformClick()
        Next
        Return main
    End Function

    Private Shared Sub AddBranch(main As TimetableForm, name As String, shortName As String, grade As Integer)
        main.MainTabs.SelectedTab = main.ThirdTab
        main.BranchCodeBox.Text = name
        main.BranchNameBox.Text = shortName
        ' The grade is an index into BranchComboBox, whose items start at "5. Sınıf", so 0 means
        ' 5th grade and 1 means 6th grade.
        main.BranchComboBox.SelectedIndex = grade
        main.AddBranchButton.PerformClick()
    End Sub

    ''' <summary>Adds a course with weekly hours for 5th grades only, split into the blocks given.</summary>
    Friend Shared Sub AddCourse(main As TimetableForm, name As String, shortName As String, ParamArray blocks() As Integer)
        main.MainTabs.SelectedTab = main.FifthTab
        main.CourseCode.Text = shortName
        main.CourseName.Text = name
        main.CourseBox.Text = shortName
        ' The other grade selectors are set to "0", so only 5th grades get hours for this course.
        main.ClassCountComboBox.SelectedItem = "0"
        main.ClassComboBox2.SelectedItem = "0"
        main.ClassCombo.SelectedItem = "0"
        ' Setting "0" before the real total means the next assignment always changes the
        ' selection, even when the total equals the previous course's. The form's change handling
        ' therefore runs every time.
        main.ClassWeeklyHoursCombo.SelectedItem = "0"
        main.ClassWeeklyHoursCombo.SelectedItem = CStr(blocks.Sum())
        For index = 0 To blocks.Length - 1
            Dim block = CStr(blocks(index))
            ' Each block is matched against the trimmed item text, because period items can carry
            ' padding. For blocks 2 and 1, the total is "3", the first combo gets "2" and the
            ' second gets "1". A value with no matching item gives FindIndex -1, which clears that
            ' combo. More blocks than ClassPeriodCombos would index past the array.
            main.ClassPeriodCombos(index).SelectedIndex = main.ClassPeriodCombos(index).Items.Cast(Of String).ToList().FindIndex(Function(item) item.Trim() = block)
        Next
        main.SaveCourseButton.PerformClick()
    End Sub

    ''' <summary>Two teachers, branches 5-A and 6-A, Türkçe (2+1 hours in 5th grades) given to Ayşe in 5-A.</summary>
    Private Shared Function OpenWithAssignment() As TimetableForm
        ' Ayşe is added first and Mehmet second; the assignment helpers below pick teachers by
        ' these positions.
        Dim main = OpenWithTeachers("Ayşe Yılmaz", "Mehmet Demir")
        AddBranch(main, "5-A", "5A", 0)
        AddBranch(main, "6-A", "6A", 1)
        ' Türkçe gets 2+1 = 3 weekly hours in 5th grades, so Ayşe's lesson count becomes 3 and
        ' 5-A's weekly hours are 3.
        AddCourse(main, "Türkçe", "TRK", 2, 1)
        main.MainTabs.SelectedTab = main.EighthTab
        ' On this page ClassComboBox lists teachers (a later test reads "Mehmet Demir" from its
        ' Text), so index 0 is Ayşe Yılmaz.
        main.ClassComboBox.SelectedIndex = 0
        main.CourseComboBox.SelectedIndex = 0
        ' The hour count is set as the integer 3, the full weekly total of Türkçe; the branch page
        ' later lists this assignment with "3".
        main.ComboBox2.SelectedItem = 3
        ' Checking slot 0 ties the assignment to the first branch, which the branch page shows as
        ' 5-A.
        main.SlotList.Items(0).Checked = True
        main.agc.PerformClick()
        ' Messages from building the assignment are dropped so each test starts with an empty
        ' message list.
        UiThread.Messages.Clear()
        Return main
    End Function

    ''' <summary>Selects a row of a list and activates it, as a double click does.</summary>
    Private Shared Sub Activate(list As ListView, index As Integer)
        ' Clearing the selection first leaves only the target row selected, because the form's
        ' activation handlers read SelectedItems.
        list.SelectedItems.Clear()
        list.Items(index).Selected = True
        ' OnItemActivate is protected, so it is called by reflection. This raises ItemActivate the
        ' same way a double click does, without needing a mouse or a visible window.
        GetType(ListView).GetMethod("OnItemActivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
    End Sub

    Private Shared Function Column(list As ListView, index As Integer) As String()
        ' Rows with too few subitems are skipped, so the result can be shorter than Items.Count.
        ' Index 0 would be the item's own text, and the tests read index 1 and up.
        Return list.Items.Cast(Of ListViewItem).Where(Function(item) item.SubItems.Count > index).Select(Function(item) item.SubItems(index).Text).ToArray()
    End Function

    ''' <summary>The 50 hour buttons as text: o for an open (yellow) hour, x for a closed one; ten per day.</summary>
    Private Shared Function Hours(buttons As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray) As String
        ' Buttons are numbered 1 to 50, so day d uses buttons d*10+1 to d*10+10; for example, day
        ' 1 is buttons 11 to 20. Each day yields ten characters, and days are joined by single
        ' spaces, so "oooooooxxx" means the first seven hours are open.
        Return String.Join(" ", Enumerable.Range(0, 5).Select(Function(day) String.Concat(Enumerable.Range(day * 10 + 1, 10).Select(Function(n) If(buttons(n).BackColor = Open, "o", "x")))))
    End Function

    ''' <summary>Rewrites records of the data file at path through the program's record type.</summary>
    Private Shared Sub EditRecords(path As String, edit As Action(Of Integer, ScheduleData.NameList))
        ' A single record object is reused: FileGet overwrites it for each position, and
        ' Initialize runs once, before the first read.
        Dim record As New ScheduleData.NameList
        record.Initialize()
        Dim number = FreeFile()
        ' The file is opened in Random mode with record length 5000. The length must match the
        ' record size the program writes, or every record after the first would be read
        ' misaligned.
        FileOpen(number, path, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)
        Dim index = 1
        ' Records are numbered from 1. Each one is read, handed to edit and written back to the
        ' same position, whether or not edit changed it. Changes made to the shared object are
        ' therefore what get persisted.
        Do Until EOF(number)
            FileGet(number, record, index)
            edit(index, record)
            FilePut(number, record, index)
            index += 1
        Loop
        ' The file is closed before any form loads the path.
        FileClose(number)
    End Sub

    <Fact>
    Public Sub SchoolSettingsOfTheFileShowOnTheSchoolPageAndShapeTheGradeChoices()
        UiThread.Run(Sub()
                         Dim main = DataFiles.OpenBlankCopy()
                         main.MainTabs.SelectedTab = main.SecondTab
                         ' The language choice and the last time field are checked to sit on the
                         ' school page itself.
                         Assert.True(main.SecondTab.Contains(main.LanguageComboBox) AndAlso main.SecondTab.Contains(main.EntryMask19))
                         ' The first lesson time, the second time and the closing time as stored
                         ' in the blank data file.
                         Assert.Equal({"08:30", "09:10", "17:10"}, {main.EntryMask01.Text, main.EntryMask20.Text, main.EntryMask19.Text})
                         Assert.Equal({"5. Sınıf", "6. Sınıf", "7. Sınıf", "8. Sınıf"}, main.BranchComboBox.Items.Cast(Of String))
                         ' Both group captions follow the first and last grade in the grade list.
                         Assert.Equal({"5. Sınıflar için", "8. Sınıflar için"}, {main.ActionsGroup.Text, main.DetailsGroup.Text})
                     End Sub)
    End Sub

    <Fact>
    Public Sub ChangePasswordListsEachFaultOfTheEntries()
        UiThread.Run(Sub()
                         ' This test uses the shared form instance rather than a blank copy,
                         ' because it only needs the password page.
                         Dim main = TimetableForm.Instance
                         main.Show()
                         main.MainTabs.SelectedTab = main.EleventhTab
                         ScheduleData.ContactCache.Room = "eski parola"   ' as the sign-in hands it on
                         ' No button is clicked: the error list is rebuilt as the boxes change.
                         ' "eski" differs from the stored password, "abc" is under five
                         ' characters, and "abd" differs from "abc", which gives three errors in
                         ' this order.
                         main.CurrentPasswordBox.Text = "eski"
                         main.NameTextBox2.Text = "abc"
                         main.CodeTextBox.Text = "abd"
                         Assert.Equal({"Güncel parolanızı giriniz.", "Parolanız en az 5 karakterden oluşmalıdır.", "Yeni parolalar uyuşmuyor."}, main.ErrorList.Items.Cast(Of String))
                         ' Matching new passwords of eleven characters clear the length and
                         ' mismatch errors and leave only the current-password error.
                         main.NameTextBox2.Text = "yeni parola"
                         main.CodeTextBox.Text = "yeni parola"
                         Assert.Equal({"Güncel parolanızı giriniz."}, main.ErrorList.Items.Cast(Of String))
                         main.CurrentPasswordBox.Text = "eski parola"
                         Assert.Empty(main.ErrorList.Items)
                     End Sub)
    End Sub

    <Fact>
    Public Sub TeachersAreAddedLoadedUpdatedClearedDeletedAndKeptInTheFile()
        ' The form is declared outside the lambdas because the test spans several UiThread.Run
        ' calls, each finishing before the next starts.
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub()
                         main = OpenWithTeachers("Ayşe Yılmaz", "Mehmet Demir", "Zeynep Kaya")
                         ' Row 1 is Mehmet Demir, because rows keep the order in which teachers
                         ' were added.
                         Activate(main.ResultsListView, 1)
                         Assert.Equal({"Mehmet Demir", "Meh", "Matematik", "6"}, {main.FullNameBox.Text, main.ClassNameBox.Text, main.AreaCombo.Text, main.MaxCourseCombo.Text})
                         main.FullNameBox.Text = "Mehmet Demirci"
                         main.MaxCourseCombo.SelectedItem = "9"
                         ' The update changes the name and the limit. ApplyButton3 then empties
                         ' every field, as the next assertion shows.
                         main.UpdateTeacherButton.PerformClick()
                         main.ApplyButton3.PerformClick()
                         Assert.Equal({"", "", "", ""}, {main.FullNameBox.Text, main.ClassNameBox.Text, main.AreaCombo.Text, main.MaxCourseCombo.Text})
                         Activate(main.ResultsListView, 1)
                         ' A second update changes only the short name, to check that a lone
                         ' short-name change is also saved.
                         main.ClassNameBox.Text = "MDe"
                         main.UpdateTeacherButton.PerformClick()
                         Activate(main.ResultsListView, 0)
                     End Sub)
        ' The delete runs in its own call with DialogResult.Yes, so the confirmation is accepted;
        ' Ayşe, activated just above, is missing after the reload.
        UiThread.Run(Sub() main.DeleteTeacherButton.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub()
                         ' Reloading from ScheduleData.FilePath shows that the updates and the
                         ' deletion reached the data file, not only the list.
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Equal({"Mehmet Demirci", "Zeynep Kaya"}, Column(main.ResultsListView, 1))
                         Assert.Equal({"MDe", "Zey"}, Column(main.ResultsListView, 2))
                         Assert.Equal({"Matematik", "Matematik"}, Column(main.ResultsListView, 3))
                         Assert.Equal({"9", "6"}, Column(main.ResultsListView, 4))
                         ' The label's text contains two spaces before the word for teacher, so
                         ' the assertion keeps both.
                         Assert.Equal("Kayıtlı 2  öğretmen bulunmaktadır.", main.CountLabel.Text)
                     End Sub)
        ' Confirmed with Yes, aip leaves both the teacher list and the teacher choice on other
        ' pages empty.
        UiThread.Run(Sub() main.aip.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub()
                         Assert.Empty(main.ResultsListView.Items)
                         Assert.Empty(main.TeacherComboBox.Items)
                     End Sub)
    End Sub

    <Fact>
    Public Sub TeacherEntriesAreRefusedWhenEmptyOrTakenAndARefusalKeepsTheListAndTheFile()
        UiThread.Run(Sub()
                         Dim main = OpenWithTeachers("Ayşe Yılmaz", "Mehmet Demir")
                         main.FullNameBox.Text = ""
                         ' A save with an empty name is refused; this raises the first of the four
                         ' expected messages.
                         main.SaveTeacherButton.PerformClick()
                         ' Filiz Ak is still accepted after a refusal, so a refusal does not block
                         ' later entries.
                         AddTeachers(main, "Filiz Ak")
                         main.FullNameBox.Text = "Ayşe Yılmaz"
                         main.ClassNameBox.Text = "AYY"
                         main.MaxCourseCombo.SelectedItem = "6"
                         ' A full name already in the list is refused even with a new short name.
                         main.SaveTeacherButton.PerformClick()
                         main.FullNameBox.Text = "Ayten Er"
                         main.ClassNameBox.Text = "Meh"
                         ' A new full name is refused when its short name "Meh" is already Mehmet
                         ' Demir's.
                         main.SaveTeacherButton.PerformClick()
                         Activate(main.ResultsListView, 1)
                         Assert.Equal("Mehmet Demir", main.FullNameBox.Text)
                         main.FullNameBox.Text = ""
                         ' An update with an empty name has its own message, worded differently
                         ' from the save message.
                         main.UpdateTeacherButton.PerformClick()
                         Assert.Equal({"Ad ve Soyad girilmedi!", "Bu öğretmen mevcut!", "Bu kısa ada sahip öğretmen mevcut!", "Adı ve Soyadı girilmedi!"}, UiThread.Messages)
                         ' After the reload the file holds exactly the three accepted teachers, in
                         ' the order they were added.
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Equal({"Ayşe Yılmaz", "Mehmet Demir", "Filiz Ak"}, Column(main.ResultsListView, 1))
                     End Sub)
    End Sub

    <Fact>
    Public Sub NoTeacherIsAddedBeyondTheFilesOneHundredTeacherRecords()
        Dim path = DataFiles.BlankCopy()
        ' Record 1 takes the teacher count "100" in Names(0). Every record whose Names(41) is
        ' "Öğretmen" is filled as teacher n with short name "Ö" & n, Names(3) = "1" and Names(42)
        ' = "True".
        EditRecords(path, Sub(index, record)
                              If index = 1 Then record.Names(0) = "100"
                              If record.Names(41) = "Öğretmen" Then
                                  record.Names(0) = "Öğretmen " & index
                                  record.Names(1) = "Ö" & index
                                  record.Names(3) = "1"
                                  record.Names(42) = "True"
                              End If
                          End Sub)
        UiThread.Run(Sub()
                         Dim main = TimetableForm.Instance
                         main.Show()
                         main.LoadDataFile(path, False, True)
                         ' Exactly 100 teachers load, so the blank file has 100 records marked as
                         ' teacher records.
                         Assert.Equal(100, main.ResultsListView.Items.Count)
                         UiThread.Messages.Clear()
                         ' With no names, AddTeachers only switches to the teacher page, so the
                         ' single save below is the one that meets the limit.
                         AddTeachers(main)
                         main.FullNameBox.Text = "Yeni Öğretmen"
                         main.ClassNameBox.Text = "YEN"
                         main.AreaCombo.Text = "Fen"
                         main.MaxCourseCombo.SelectedItem = "6"
                         main.SaveTeacherButton.PerformClick()
                         Assert.Equal({"Öğretmen sayısı sınırı 100'dür!"}, UiThread.Messages)
                         ' The refused save leaves the list at 100.
                         Assert.Equal(100, main.ResultsListView.Items.Count)
                     End Sub)
    End Sub

    <Fact>
    Public Sub NoTeacherBranchOrCourseIsDeletedWhileAssignmentsExist()
        UiThread.Run(Sub()
                         Dim main = OpenWithAssignment()
                         main.MainTabs.SelectedTab = main.FourthTab
                         Activate(main.ResultsListView, 1)
                         ' The six delete actions on teachers, branches and courses are each tried
                         ' once while Ayşe's Türkçe assignment exists.
                         main.DeleteTeacherButton.PerformClick()
                         main.aip.PerformClick()
                         main.MainTabs.SelectedTab = main.ThirdTab
                         Activate(main.BranchListView, 1)
                         main.DeleteBranchButton.PerformClick()
                         main.DeleteBranchesButton.PerformClick()
                         main.MainTabs.SelectedTab = main.FifthTab
                         Activate(main.AssignmentList2, 0)
                         main.aeu.PerformClick()
                         main.DeleteCoursesButton.PerformClick()
                         ' Each of the six actions is refused with the same message, so exactly
                         ' six copies are expected.
                         Assert.Equal(Enumerable.Repeat("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", 6), UiThread.Messages)
                         ' Nothing was removed: two teachers, two branches and one course remain.
                         Assert.Equal({2, 2, 1}, {main.ResultsListView.Items.Count, main.BranchListView.Items.Count, main.CourseComboBox.Items.Count})
                     End Sub)
    End Sub

    <Fact>
    Public Sub TeacherHoursCloseByHourDayAndPeriodButNotBelowTheTeachersLessons()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub()
                         main = OpenWithAssignment()
                         main.MainTabs.SelectedTab = main.SixthTab
                         main.TeacherComboBox.SelectedIndex = 0
                         ' A new teacher has seven open hours a day and three closed ones.
                         Assert.Equal("oooooooxxx oooooooxxx oooooooxxx oooooooxxx oooooooxxx", Hours(main.ButtonGroup))
                         ' The count comes from the 3-hour Türkçe assignment made in
                         ' OpenWithAssignment.
                         Assert.Equal("Ders Sayısı:3", main.Label23.Text)
                         main.apu.PerformClick()
                         main.apv.PerformClick()
                         main.apw.PerformClick()
                         main.apx.PerformClick()
                         main.apl.PerformClick()
                         ' Buttons 2 to 6 are the second to sixth hours of day 0.
                         For button = 2 To 6
                             main.ButtonGroup(button).PerformClick()
                         Next
                         ' Two clicks in this test are refused, because closing them would leave
                         ' fewer open hours than the teacher's three lessons.
                         Assert.Equal({"Bu öğretmen için daha fazla saat kapatılamaz!", "Bu öğretmen için daha fazla saat kapatılamaz!"}, UiThread.Messages)
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         main.TeacherComboBox.SelectedIndex = 0
                         ' After the reload only the fifth to seventh hours of day 0 are open:
                         ' three hours, the same as the three lessons, which is the minimum the
                         ' form allows.
                         Assert.Equal("xxxxoooxxx xxxxxxxxxx xxxxxxxxxx xxxxxxxxxx xxxxxxxxxx", Hours(main.ButtonGroup))
                     End Sub)
    End Sub

    <Fact>
    Public Sub BranchHoursCloseByHourDayAndPeriodButNotBelowTheBranchsWeeklyHours()
        UiThread.Run(Sub()
                         Dim main = OpenWithAssignment()
                         main.MainTabs.SelectedTab = main.SeventhTab
                         ' Index 0 is branch 5-A, whose Türkçe assignment needs three weekly
                         ' hours.
                         main.BranchComboBox2.SelectedIndex = 0
                         main.apz.PerformClick()
                         main.aqa.PerformClick()
                         main.aqb.PerformClick()
                         main.aqc.PerformClick()
                         main.SlotToggleButton.PerformClick()
                         main.aqe.PerformClick()
                         ' Slot buttons 3 to 5 are the third to fifth hours of day 0, clicked
                         ' after the whole-day and period buttons above.
                         For button = 3 To 5
                             main.SlotButtons(button).PerformClick()
                         Next
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         main.BranchComboBox2.SelectedIndex = 0
                         ' As on the teacher page, three open hours remain, equal to 5-A's three
                         ' weekly hours, and the reload shows they were saved.
                         Assert.Equal("xxxxoooxxx xxxxxxxxxx xxxxxxxxxx xxxxxxxxxx xxxxxxxxxx", Hours(main.SlotButtons))
                         ' Only the last message is checked, because earlier clicks here may raise
                         ' the same refusal.
                         Assert.Equal("Bu şube için daha fazla saat kapatılamaz!", UiThread.Messages.Last())
                     End Sub)
    End Sub

    <Fact>
    Public Sub BranchesAreAddedSuggestedShownUpdatedAndDeleted()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub()
                         main = OpenWithAssignment()
                         main.MainTabs.SelectedTab = main.ThirdTab
                         main.BranchCodeBox.Text = "7-A"
                         ' Moving focus into the short-name box copies the branch name into it, as
                         ' the next assertion shows.
                         main.BranchNameBox.Focus()
                         Assert.Equal("7-A", main.BranchNameBox.Text)
                         ' Index 2 is "7. Sınıf".
                         main.BranchComboBox.SelectedIndex = 2
                         main.AddBranchButton.PerformClick()
                         Assert.Equal({"5-A", "6-A", "7-A"}, Column(main.BranchListView, 1))
                         Activate(main.BranchListView, 0)
                         Assert.Equal({"5-A", "5A", "5. Sınıf"}, {main.BranchCodeBox.Text, main.BranchNameBox.Text, main.BranchComboBox.Text})
                         ' Activating 5-A lists its assignments. Skip(1) drops the item text and
                         ' leaves branch, course, hours and teacher.
                         Assert.Equal({"5-A", "Türkçe", "3", "Ayşe Yılmaz"}, main.AssignmentListView.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(cell) cell.Text))
                         Activate(main.BranchListView, 2)
                         main.BranchCodeBox.Text = "7-B"
                         main.BranchNameBox.Text = "7B"
                         main.UpdateBranchButton.PerformClick()
                         Assert.Equal({"5-A", "6-A", "7-B"}, Column(main.BranchListView, 1))
                         ' Renaming a branch also updates the branch choice on the branch hours
                         ' page.
                         Assert.Equal({"5-A", "6-A", "7-B"}, main.BranchComboBox2.Items.Cast(Of String))
                         Activate(main.BranchListView, 2)
                         main.BranchNameBox.Text = "7B2"
                         ' An update that changes only the short name is saved.
                         main.UpdateBranchButton.PerformClick()
                         Assert.Equal({"5A", "6A", "7B2"}, Column(main.BranchListView, 2))
                         main.MainTabs.SelectedTab = main.EighthTab
                         Activate(main.AssignmentList, 0)
                     End Sub)
        ' Confirming agb with Yes must remove the selected assignment; otherwise the branch
        ' deletions below would be refused, as in the earlier test.
        UiThread.Run(Sub() main.agb.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub()
                         main.MainTabs.SelectedTab = main.ThirdTab
                         Activate(main.BranchListView, 1)
                     End Sub)
        ' Row 1 is 6-A, which has no assignment, so the deletion leaves 5-A and 7-B.
        UiThread.Run(Sub() main.DeleteBranchButton.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub() Assert.Equal({"5-A", "7-B"}, Column(main.BranchListView, 1)))
        UiThread.Run(Sub() main.DeleteBranchesButton.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub()
                         ' The reload shows that deleting all branches reached the file.
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Empty(main.BranchListView.Items)
                     End Sub)
    End Sub

    <Fact>
    Public Sub BranchEntriesAreRefusedWhenEmptyOrTakenAndBeyondThirtyTwoBranches()
        UiThread.Run(Sub()
                         Dim main = OpenWithTeachers()
                         AddBranch(main, "5-A", "5A", 0)
                         ' The name is empty; 338 repeats the name 5-A, and 339 repeats the short
                         ' name 5A. Together these give the three messages in order.
                         AddBranch(main, "", "5B", 0)
                         AddBranch(main, "5-A", "5B", 0)
                         AddBranch(main, "5-B", "5A", 0)
                         Assert.Equal({"Şubenin Adı girilmedi!", "Bu şube mevcut!", "Bu kısa ada sahip şube mevcut!"}, UiThread.Messages)
                         Activate(main.BranchListView, 0)
                         Assert.Equal("5-A", main.BranchCodeBox.Text)
                     End Sub)
        ' A second blank copy is edited on disk for the branch limit, separate from the file used
        ' above.
        Dim path = DataFiles.BlankCopy()
        EditRecords(path, Sub(index, record)
                              ' Record 1's Names(2) takes the branch count "32", and every record
                              ' marked "Şube" in Names(41) becomes a 5th-grade branch named from
                              ' its record number.
                              If index = 1 Then record.Names(2) = "32"
                              If record.Names(41) = "Şube" Then
                                  record.Names(0) = "Şube " & index
                                  record.Names(1) = "Ş" & index
                                  record.Names(2) = "5"
                                  record.Names(42) = "True"
                              End If
                          End Sub)
        UiThread.Run(Sub()
                         TimetableForm.Instance.LoadDataFile(path, False, True)
                         ' Any new branch is now refused; only the last message is checked,
                         ' because loading may raise others.
                         AddBranch(TimetableForm.Instance, "5-A", "5A", 0)
                         Assert.Equal("Tanımlanabilen maksimum şube sayısı 32 dir.", UiThread.Messages.Last())
                     End Sub)
    End Sub

    <Fact>
    Public Sub CoursesAreAddedLoadedUpdatedClearedAndDeleted()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub()
                         main = OpenWithTeachers()
                         ' Matematik is split 2+2+1 = 5 hours and Türkçe 1+1 = 2, so the "Toplam"
                         ' row shows 7.
                         AddCourse(main, "Matematik", "MAT", 2, 2, 1)
                         AddCourse(main, "Türkçe", "TRK", 1, 1)
                         Assert.Equal({"Matematik", "Türkçe", "Toplam"}, Column(main.AssignmentList2, 1))
                         Assert.Equal({"5", "2", "7"}, Column(main.AssignmentList2, 4))
                         Activate(main.AssignmentList2, 0)
                         ' The course's short name appears in both CourseCode and CourseBox, and
                         ' the blocks load back into the period combos.
                         Assert.Equal({"MAT", "Matematik", "MAT", "5"}, {main.CourseCode.Text, main.CourseName.Text, main.CourseBox.Text, main.ClassWeeklyHoursCombo.Text})
                         Assert.Equal({"2", "2", "1"}, Enumerable.Range(0, 3).Select(Function(index) main.ClassPeriodCombos(index).Text.Trim()))
                         main.CourseName.Text = "Matematik ve Geometri"
                         ' SaveButton updates the course selected in the list, renaming it in
                         ' place.
                         main.SaveButton.PerformClick()
                         Assert.Equal({"Matematik ve Geometri", "Türkçe", "Toplam"}, Column(main.AssignmentList2, 1))
                         ' ApplyButton4 empties the course fields, as the next assertion shows.
                         main.ApplyButton4.PerformClick()
                         Assert.Equal({"", "", ""}, {main.CourseCode.Text, main.CourseName.Text, main.CourseBox.Text})
                         Activate(main.AssignmentList2, 1)
                     End Sub)
        ' Row 1 is Türkçe; deleting it with Yes leaves only the renamed course after the reload.
        UiThread.Run(Sub() main.aeu.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub()
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Equal({"Matematik ve Geometri"}, main.CourseComboBox.Items.Cast(Of String))
                     End Sub)
        ' Deleting all courses, confirmed with Yes, empties the course choice.
        UiThread.Run(Sub() main.DeleteCoursesButton.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub() Assert.Empty(main.CourseComboBox.Items))
    End Sub

    <Fact>
    Public Sub WeeklyHoursSplitIntoBlocksOfOneOrTwoThatMustAddUp()
        UiThread.Run(Sub()
                         Dim main = OpenWithTeachers()
                         main.MainTabs.SelectedTab = main.FifthTab
                         main.CourseCode.Text = "FEN"
                         main.CourseName.Text = "Fen Bilimleri"
                         main.CourseBox.Text = "FEN"
                         main.ClassWeeklyHoursCombo.SelectedItem = "5"
                         ' For 5 weekly hours each block offers only 1 or 2.
                         Assert.Equal({"1", "2"}, main.ClassPeriodCombos(0).Items.Cast(Of String))
                         main.ClassPeriodCombos(0).SelectedItem = "2"
                         Assert.Equal({"1", "2"}, main.ClassPeriodCombos(1).Items.Cast(Of String).Select(Function(item) item.Trim()))
                         main.ClassPeriodCombos(1).SelectedIndex = 1
                         ' The save is refused while the blocks add up to 2+2 = 4 instead of 5,
                         ' which gives the 5th-grade message.
                         main.SaveCourseButton.PerformClick()
                         main.ClassPeriodCombos(2).SelectedIndex = 0
                         ' With a third block of 1, the summary reads "2+ 2+ 1", which adds up to
                         ' 5.
                         Assert.Equal("2+ 2+ 1", main.ClassScheduleSummaryBox.Text)
                         main.ClassCountComboBox.SelectedItem = "3"
                         ' A second grade gets 3 hours but only one block of 2, so the next save
                         ' is refused with the 6th-grade message.
                         main.CategorySelectors(0).SelectedItem = "2"
                         main.SaveCourseButton.PerformClick()
                         Assert.Equal({"5. Sınıflar için düzgün ders dağılımı yapınız!", "6. Sınıflar için düzgün ders dağılımı yapınız!"}, UiThread.Messages)
                         ' Both refusals leave no course saved.
                         Assert.Empty(main.CourseComboBox.Items)
                     End Sub)
    End Sub

    <Fact>
    Public Sub CourseEntriesAreRefusedWhenEmptyTakenOrBeyondTheWeek()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub()
                         main = OpenWithTeachers("Ayşe Kara")
                         AddCourse(main, "Matematik", "MAT", 2)
                         ' The name is empty; 420 repeats the name, and 421 repeats the short name
                         ' MAT.
                         AddCourse(main, "", "TRK", 2)
                         AddCourse(main, "Matematik", "MT", 2)
                         AddCourse(main, "Müzik", "MAT", 1)
                         ' Choosing 49 weekly hours is refused at once, without a save.
                         main.ClassWeeklyHoursCombo.SelectedItem = "49"
                         Assert.Equal({"Ders adı girilmedi!", "Bu ders mevcut!", "Bu kısa ada sahip ders mevcut!", "Haftalık toplam ders sayısı aşıldı."}, UiThread.Messages)
                         Assert.Equal({"Matematik", "Toplam"}, Column(main.AssignmentList2, 1))
                         ' The teacher's row keeps seven cells after the refused course entries.
                         Assert.Equal(7, main.ResultsListView.Items(0).SubItems.Count)
                         Activate(main.AssignmentList2, 0)
                         Assert.Equal("Matematik", main.CourseName.Text)
                         main.CourseName.Text = ""
                         main.SaveButton.PerformClick()
                         ' The update message for an empty name is its own text, ending with an
                         ' apostrophe, not the save message.
                         Assert.Equal("Ders adı girilmedi'", UiThread.Messages.Last())
                         Assert.Equal({"Matematik", "Toplam"}, Column(main.AssignmentList2, 1))
                     End Sub)
        UiThread.Run(Sub()
                         main.AssignmentList2.SelectedItems.Clear()
                         ' Row 1 is the "Toplam" row, which is not a course, so both the update
                         ' and the deletion ask for a course; the two messages are spelled
                         ' differently.
                         main.AssignmentList2.Items(1).Selected = True
                         main.SaveButton.PerformClick()
                         main.aeu.PerformClick()
                         Assert.Equal({"Ders seciniz.", "Ders seçiniz."}, UiThread.Messages)
                         main.AssignmentList2.SelectedItems.Clear()
                         ' Column skips rows with too few cells, so row 2 exists even though the
                         ' lists asserted above show only two rows.
                         main.AssignmentList2.Items(2).Selected = True
                     End Sub)
        UiThread.Run(Sub() main.aeu.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub()
                         AddCourse(main, "Türkçe", "TRK", 2)
                         ' Matematik survives the deletion, and a new course is still accepted
                         ' afterwards.
                         Assert.Equal({"Matematik", "Türkçe", "Toplam"}, Column(main.AssignmentList2, 1))
                     End Sub)
    End Sub

    <Fact>
    Public Sub AssignmentsAreAddedLoadedUpdatedAndDeleted()
        Dim main As TimetableForm = Nothing
        UiThread.Run(Sub()
                         main = OpenWithAssignment()
                         AddCourse(main, "Matematik", "MAT", 2)
                         main.MainTabs.SelectedTab = main.EighthTab
                         ' Index 1 picks Mehmet Demir and the second course, Matematik, with 2
                         ' hours in slot 0.
                         main.ClassComboBox.SelectedIndex = 1
                         main.CourseComboBox.SelectedIndex = 1
                         main.ComboBox2.SelectedItem = 2
                         main.SlotList.Items(0).Checked = True
                         main.agc.PerformClick()
                         Assert.Equal({"Ayşe Yılmaz", "Mehmet Demir"}, Column(main.AssignmentList, 1))
                         Assert.Equal({"3", "2"}, Column(main.AssignmentList, 3))
                         Activate(main.AssignmentList, 1)
                         Assert.Equal({"Mehmet Demir", "Matematik", "2"}, {main.ClassComboBox.Text, main.CourseComboBox.Text, main.ComboBox2.Text})
                         ' Activating the row restores the teacher, course and hours, and checks
                         ' only the slot that was chosen.
                         Assert.Equal({True, False}, main.SlotList.Items.Cast(Of ListViewItem).Select(Function(item) item.Checked))
                         ' The summary has one course, two hours and one two-hour block; the
                         ' spaces inside it are asserted as they are.
                         Assert.Equal("Mehmet Demir'a  1  dersten toplam  2 saat atandı. İkili ders öbek sayısı  1", main.Label18.Text)
                         main.ComboBox2.SelectedItem = 1
                         ' Changing the hours to 1 and clicking AssignTeacherButton updates the
                         ' activated assignment in place.
                         main.AssignTeacherButton.PerformClick()
                         Assert.Equal({"3", "1"}, Column(main.AssignmentList, 3))
                         Activate(main.AssignmentList, 0)
                     End Sub)
        ' Ayşe's row, activated just above, is removed with Yes; the reload shows only Mehmet's
        ' 1-hour assignment in the file.
        UiThread.Run(Sub() main.agb.PerformClick(), DialogResult.Yes)
        UiThread.Run(Sub()
                         main.LoadDataFile(ScheduleData.FilePath, False, True)
                         Assert.Equal({"Mehmet Demir"}, Column(main.AssignmentList, 1))
                         Assert.Equal({"1"}, Column(main.AssignmentList, 3))
                     End Sub)
    End Sub

    <Fact>
    Public Sub AssignmentEntriesAreRefusedWithoutTeacherCourseHoursOrSelection()
        UiThread.Run(Sub()
                         Dim main = OpenWithAssignment()
                         ' With no teacher chosen, agc raises the first refusal.
                         main.ClassComboBox.SelectedIndex = -1
                         main.agc.PerformClick()
                         main.ClassComboBox.SelectedIndex = 1
                         ' With a teacher but no course chosen, agc raises the second refusal.
                         main.agc.PerformClick()
                         main.CourseComboBox.SelectedIndex = 0
                         ' Index 0 of the hour choice gives the refusal for zero lessons.
                         main.ComboBox2.SelectedIndex = 0
                         main.agc.PerformClick()
                         ' Clicking AssignTeacherButton with no assignment row selected gives the
                         ' last refusal.
                         main.AssignTeacherButton.PerformClick()
                         Assert.Equal({"Öğretmen seçiniz", "Ders seçiniz!", "0 ders sayısı seçilemez!", "Ders Dağılımı seçiniz!"}, UiThread.Messages)
                         ' All four refusals leave only the assignment made in OpenWithAssignment.
                         Assert.Single(main.AssignmentList.Items)
                     End Sub)
    End Sub
End Class
