Imports ALNENOR

''' <summary>The main window behind the sign-in: its pages and controls, and opening a data file.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowHoldsItsPagesAndTheirControls()
        UiThread.Run(Sub()
                         Dim main = TimetableForm.Instance
                         main.Show()
                         ' TimetableForm.Instance is shared by all tests, so the page count is
                         ' checked on whatever state earlier tests left.
                         Assert.Equal(14, main.MainTabs.TabPages.Count)
                         For Each control As Control In {main.ScheduleGrid, main.SaveTeacherButton, main.AddBranchButton, main.SaveCourseButton, main.agc, main.StartButton, main.ExportButton, main.SlotButtons(50), main.ButtonGroup(1), main.Grade4Days(6)}
                             ' The control's name is the failure message, so a failing run names
                             ' the control whose page is missing.
                             Assert.True(main.MainTabs.TabPages.Contains(PageOf(control)), control.Name)
                         Next
                         Assert.Equal(51, main.ScheduleGrid.Rows)
                         ' GetIndex returns a Short; the expected value is a Short too, so
                         ' Assert.Equal compares like with like.
                         Assert.Equal(CShort(23), main.SlotButtons.GetIndex(main.SlotButtons(23)))
                     End Sub)
    End Sub

    <Fact>
    Public Sub SavingATeacherBeforeAnyFileIsOpenAnswersThatNoFileIsOpen()
        UiThread.Run(Sub()
                         Dim main = TimetableForm.Instance
                         main.Show()
                         ' Forced to False because another test may already have loaded a file
                         ' into the shared window.
                         ScheduleData.IsLoaded = False
                         main.MainTabs.SelectedTab = PageOf(main.SaveTeacherButton)
                         main.SaveTeacherButton.PerformClick()
                         Assert.Equal({"Açık veri dosyası bulunmamaktadır. Lütfen önce bir veri dosyası açınız."}, UiThread.Messages)
                     End Sub)
    End Sub

    <Fact>
    Public Sub OpensTheShippedDataFileFromTheMenu()
        UiThread.Run(Sub()
                         Dim main = TimetableForm.Instance
                         main.Show()
                         Dim notData = IO.Path.Combine(IO.Path.GetTempPath(), "alnenor-" & Guid.NewGuid().ToString("N") & ".txt")
                         IO.File.WriteAllText(notData, "Bu bir veri dosyası değil.")
                         main.OpenDialog.FileName = notData
                         ' A text file must make the menu's open throw; ThrowsAny accepts any
                         ' exception type.
                         Assert.ThrowsAny(Of Exception)(Sub() main.MenuItem02.PerformClick())
                         Dim path = DataFiles.BlankCopy()
                         main.OpenDialog.FileName = path
                         main.MenuItem02.PerformClick()
                         ' The label has two spaces before the path.
                         Assert.Equal("Açık Veri Dosyası:  " & path, main.HelpLabel.Text)
                         Assert.Equal("Ortaokul", main.LanguageComboBox.SelectedItem)
                         Assert.Equal("7", main.SelectionBox.Text)
                         Assert.Equal("08:30", main.EntryMask01.Text)
                         Assert.Equal(4, main.BranchComboBox.Items.Count)
                         Assert.Equal(0, main.ResultsListView.Items.Count)
                         ' Contains rather than Equal, because loading may show other boxes
                         ' besides this notice.
                         Assert.Contains("Kayıtlı öğretmen bulunmamaktadır. Ögretmenler sekmesinden öğretmen ekleyebilirsiniz.", UiThread.Messages)
                     End Sub)
    End Sub

    <Fact>
    Public Sub RefusesAFileWithoutTheVersionStamp()
        ' Writes a random-access file of two 5000-byte NameList records, each with all 500 names
        ' empty, and checks that loading it gives the old-version refusal.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "alnenor-" & Guid.NewGuid().ToString("N") & ".hkk")
        Dim record As New ScheduleData.NameList
        record.Initialize()
        For index = 0 To 499
            record.Names(index) = ""
        Next
        ' FreeFile returns a file number not in use, for FileOpen, FilePut and FileClose.
        Dim number = FreeFile()
        FileOpen(number, path, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)
        FilePut(number, record, 1)
        FilePut(number, record, 2)
        FileClose(number)
        UiThread.Run(Sub()
                         TimetableForm.Instance.LoadDataFile(path, False, True)
                         Assert.Contains("Bu dosya eski versiyon tarafından oluşturulmuş.Bu versiyonda kullanılamaz.Veri Dosyanızı lütfen yeniden oluşturunuz...", UiThread.Messages)
                     End Sub)
    End Sub
End Class
