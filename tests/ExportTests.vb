Imports System.Net
Imports System.Net.Sockets
Imports ALNENOR
Imports ClosedXML.Excel
Imports iTextSharp.text.pdf

''' <summary>An FTP server on a free loopback port (Debian's python3-pyftpdlib) standing in for the
''' maker's server, with the folders the uploads go to; the uploads are pointed at it.</summary>
Public Class LocalFtpServer
    Implements IDisposable

    ''' <summary>
    ''' A fresh temporary root for each fixture, named with a GUID so separate runs never share
    ''' upload folders; Dispose deletes it with everything uploaded into it.
    ''' </summary>
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "alnenor-ftp-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly server As Process

    ''' <summary>
    ''' The order matters: the folders exist before the server starts, the server answers before the
    ''' setting is changed, and only then do the tests' uploads go to it.
    ''' </summary>
    Public Sub New()
        ' The three folders under httpdocs are where Uploaded looks: PDF exports land in pdfs,
        ' workbooks in excels, and copies of the data file in schedules.
        For Each name In {"pdfs", "excels", "schedules"}
            IO.Directory.CreateDirectory(IO.Path.Combine(Folder, "httpdocs", name))
        Next
        ' Binding to port 0 lets the system choose a free loopback port; the listener is stopped
        ' at once so the FTP server can bind that same number.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        ' -i and -p bind the server to the chosen loopback port, -w allows writes, -d serves
        ' Folder as the root, and -u and -P set the login; UseShellExecute must be False for
        ' standard error to be redirected.
        server = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & port & " -w -d " & Folder & " -u uploader -P ""<FTP_PASSWORD>""") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Reading standard error asynchronously keeps the server's log drained while it runs.
        server.BeginErrorReadLine()
        ' Polls for up to ten seconds, retrying every 100 ms; once the deadline passes the
        ' exception filter is false, so the SocketException escapes and the fixture fails.
        Dim until = Date.Now.AddSeconds(10)
        Do
            Try
                ' A connection that opens and closes proves the server is listening.
                Using client As New TcpClient("127.0.0.1", port)
                End Using
                Exit Do
            Catch ex As SocketException When Date.Now < until
                Threading.Thread.Sleep(100)
            End Try
        Loop
        ALNENOR.My.MySettings.Default("FtpAddress") = "ftp://127.0.0.1:" & port & "/httpdocs/"
    End Sub

    ''' <summary>The files uploaded into httpdocs/folder.</summary>
    Public Function Uploaded(folderName As String) As String()
        ' Gives full paths; because New created every folder, a folder with no uploads yields an
        ' empty array rather than an error.
        Return IO.Directory.GetFiles(IO.Path.Combine(Folder, "httpdocs", folderName))
    End Function

    ''' <summary>
    ''' The process is killed and waited for before the recursive delete, so the server no longer
    ''' holds the folder when it is removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        server.WaitForExit()
        IO.Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>Exporting the timetables to PDF and Excel from the export page, and the upload of the
''' export and the data file that follows it.</summary>
Public Class ExportTests
    Implements IClassFixture(Of LocalFtpServer)

    Private ReadOnly ftp As LocalFtpServer
    ''' <summary>
    ''' The path of the distributed data file, Shared so the school is built once and reused; each
    ''' test then works on its own copy.
    ''' </summary>
    Private Shared school As String

    ''' <summary>
    ''' xUnit makes a new instance for each test, so MakeSchool runs every time but returns at once
    ''' after the first success.
    ''' </summary>
    Public Sub New(server As LocalFtpServer)
        ftp = server
        MakeSchool()
    End Sub

    ''' <summary>Makes a school once through the add buttons (two teachers, two branches, two
    ''' courses, three assignments) and distributes it with Start.</summary>
    Private Shared Sub MakeSchool()
        ' If the earlier build failed its assertion, school is still Nothing, so the next test
        ' tries again.
        If school IsNot Nothing Then Return
        Dim main As TimetableForm = Nothing
        ' Distribution may show ReportForm windows. This timer closes every visible one every 20
        ' ms; it is started just before Start is clicked and stopped afterwards.
        Dim closer As Timer = Nothing
        UiThread.Run(Sub()
                         closer = New Timer With {.Interval = 20}
                         AddHandler closer.Tick, Sub()
                                                     For Each report In Application.OpenForms.OfType(Of ReportForm).Where(Function(f) f.Visible).ToList()
                                                         report.Close()
                                                     Next
                                                 End Sub
                         ' The window returned here is used by all three Run calls below.
                         main = DataFiles.OpenBlankCopy()
                         For Each teacher In {({"Ayşe Yılmaz", "AY"}), ({"Mehmet Öztürk", "MÖ"})}
                             main.FullNameBox.Text = teacher(0)
                             main.ClassNameBox.Text = teacher(1)
                             main.AreaCombo.Text = "Matematik"
                             main.MaxCourseCombo.SelectedItem = "30"
                             Click(main, main.SaveTeacherButton)
                         Next
                         ' The branch name is the code without its hyphen: "5-B" becomes "5B", the
                         ' form the PDF shows in "(5B-TÜR)".
                         For Each branch In {"5-A", "5-B"}
                             main.BranchCodeBox.Text = branch
                             main.BranchNameBox.Text = branch.Replace("-", "")
                             main.BranchComboBox.SelectedIndex = 0
                             Click(main, main.AddBranchButton)
                         Next
                         For Each course In {({"Matematik", "MAT", "2"}), ({"Türkçe", "TÜR", "1"})}
                             main.CourseName.Text = course(0)
                             main.CourseBox.Text = course(1)
                             main.ClassWeeklyHoursCombo.SelectedItem = "0"
                             main.ClassWeeklyHoursCombo.Text = course(2)
                             ' The first period combo takes the same number as the weekly hours, 2
                             ' for the first course and 1 for the second.
                             main.ClassPeriodCombos(0).SelectedItem = course(2)
                             Click(main, main.SaveCourseButton)
                         Next
                         ' Each array gives the index for ClassComboBox, the index for
                         ' CourseComboBox, the single SlotList item to tick, and the index for
                         ' ComboBox2. For example, {1, 0, 1, 2} picks the second class and first
                         ' course, ticks only item 1, and selects ComboBox2 item 2.
                         For Each assignment In {({0, 0, 0, 2}), ({1, 1, 1, 1}), ({1, 0, 1, 2})}
                             main.MainTabs.SelectedTab = PageOf(main.agc)
                             main.ClassComboBox.SelectedIndex = assignment(0)
                             main.CourseComboBox.SelectedIndex = assignment(1)
                             ' Every other item is unticked, so exactly one slot is checked for
                             ' each assignment.
                             For index = 0 To main.SlotList.Items.Count - 1
                                 main.SlotList.Items(index).Checked = (index = assignment(2))
                             Next
                             main.ComboBox2.SelectedIndex = assignment(3)
                             Click(main, main.agc)
                         Next
                         closer.Start()
                     End Sub)
        ' Start gets its own Run with three Yes replies queued; the watcher hands them to the
        ' message boxes in the order they appear, and any further box gets OK.
        UiThread.Run(Sub() Click(main, main.StartButton), DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
        ' A separate Run checks the outcome once the click has returned, and records the path only
        ' after the success text is confirmed.
        UiThread.Run(Sub()
                         closer.Stop()
                         Assert.Equal("Dağıtım işlemi tamamlandı.", main.InfoLabel1.Text)
                         school = ScheduleData.FilePath
                     End Sub)
    End Sub

    ''' <summary>Opens a copy of the distributed school.</summary>
    Private Shared Function OpenSchool() As TimetableForm
        ' The school file is copied over a fresh blank copy, so each test changes its own file and
        ' school stays untouched.
        Dim path = DataFiles.BlankCopy()
        IO.File.Copy(school, path, True)
        TimetableForm.Instance.Show()
        TimetableForm.Instance.LoadDataFile(path, False, True)
        Return TimetableForm.Instance
    End Function

    ''' <summary>Clicks the export page's button, sets the export dialog as choose does, clicks its
    ''' Dışa Aktar with the file name given to the save dialog, and closes it with Vazgeç.</summary>
    Private Shared Sub Export(main As TimetableForm, fileName As String, choose As Action(Of form_export))
        ' The program's save dialog is accepted with this name, so the export is written here.
        main.SaveDialog.FileName = fileName
        ' The work is queued rather than called, so it runs after Click below has opened the
        ' export dialog and the UI thread is pumping messages again.
        main.BeginInvoke(New MethodInvoker(Sub()
                                               Dim dialog = ALNENOR.My.MyProject.Forms.form_export
                                               choose(dialog)
                                               ' Clearing here drops the boxes shown while the file
                                               ' loaded, so the assertions see only what the export
                                               ' itself shows.
                                               UiThread.Messages.Clear()
                                               dialog.ExportButton.PerformClick()
                                               ' Closing the dialog lets the Click call below
                                               ' return.
                                               dialog.CancelButton.PerformClick()
                                           End Sub))
        Click(main, main.ExportButton)
    End Sub

    ''' <summary>
    ''' A unique temporary path; its extension is what the last test uses to pick the export format.
    ''' </summary>
    Private Shared Function NewFile(extension As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), "alnenor-" & Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>
    ''' The page's raw content stream is decoded with the Windows-1254 (Turkish) code page, so
    ''' Turkish letters match as written; text inside it appears within parentheses, which is why
    ''' the checks search for "(...)".
    ''' </summary>
    Private Shared Function PageText(reader As PdfReader, page As Integer) As String
        Return Text.Encoding.GetEncoding(1254).GetString(reader.GetPageContent(page))
    End Function

    <Fact>
    Public Sub ExportsTheTickedTimetablesToPdfAndUploadsIt()
        Dim pdf = NewFile(".pdf")
        Dim branches, teachers As String()
        UiThread.Run(Sub()
                         Dim main = OpenSchool()
                         Export(main, pdf, Sub(dialog)
                                               branches = dialog.BranchListBox.Items.Cast(Of String).ToArray()
                                               teachers = dialog.TeacherListBox.Items.Cast(Of String).ToArray()
                                               ' The first branch and the second teacher are
                                               ' ticked.
                                               dialog.BranchListBox.SetItemChecked(0, True)
                                               dialog.TeacherListBox.SetItemChecked(1, True)
                                               dialog.PdfRadioButton.Checked = True
                                           End Sub)
                         ' The first box after the export reports the folder the file was saved
                         ' to.
                         Assert.Equal("Kaydedilen klasör : " & vbCrLf & pdf, UiThread.Messages(0))
                     End Sub)
        ' The lists captured inside the dialog callback are checked here, after Run has returned.
        Assert.Equal({"5-A", "5-B"}, branches)
        Assert.Equal({"Ayşe Yılmaz", "Mehmet Öztürk"}, teachers)
        Dim reader As New PdfReader(pdf)
        ' The two pages present even with nothing ticked (see the last test) plus one teacher page
        ' and one branch page make four, with the teacher page before the branch page.
        Assert.Equal(4, reader.NumberOfPages)
        Assert.Contains("(MAT-AY)", PageText(reader, 1))
        Assert.Contains("(5B-TÜR)", PageText(reader, 2))
        Dim teacher = PageText(reader, 3)
        Assert.Contains("(MİLLİ EĞİTİM BAKANLIĞI)", teacher)
        Assert.Contains("(Sayın . Mehmet Öztürk)", teacher)
        Assert.Contains("(Türkçe)", teacher)
        Assert.Contains("(5B)", teacher)
        Dim branch = PageText(reader, 4)
        Assert.Contains("(5-A)", branch)
        Assert.Contains("(Matematik)", branch)
        Assert.Contains("(Ayşe Yılmaz)", branch)
        reader.Close()
        ' The uploaded name ends with "__" and the local file name; the part before it varies, so
        ' only the ending is compared.
        Assert.Contains(ftp.Uploaded("pdfs"), Function(f) f.EndsWith("__" & IO.Path.GetFileName(pdf)))
    End Sub

    <Fact>
    Public Sub ExportsTheTickedTimetablesToExcel()
        Dim xlsx = NewFile(".xlsx")
        UiThread.Run(Sub()
                         Dim main = OpenSchool()
                         Export(main, xlsx, Sub(dialog)
                                                ' The second branch and the first teacher are
                                                ' ticked, plus both general programmes, which gives
                                                ' one of each sheet.
                                                dialog.BranchListBox.SetItemChecked(1, True)
                                                dialog.TeacherListBox.SetItemChecked(0, True)
                                                dialog.BranchGeneralProgramCheckBox.Checked = True
                                                dialog.TeacherGeneralProgramCheckBox.Checked = True
                                                dialog.ExcelRadioButton.Checked = True
                                            End Sub)
                         Assert.Equal({"Kaydedilen klasör : " & vbCrLf & xlsx}, UiThread.Messages)
                     End Sub)
        Using book As New XLWorkbook(xlsx)
            ' Sheet order is the teacher overview, the branch overview, the teacher, the branch,
            ' and then a trailing Sheet1.
            Assert.Equal({"Öğretmenler Genel Programı", "Şubeler Genel Programı", "Ayşe Yılmaz", "5-B", "Sheet1"}, book.Worksheets.Select(Function(s) s.Name))
            Dim branch = book.Worksheet("5-B")
            Assert.Equal("MİLLİ EĞİTİM BAKANLIĞI", branch.Cell(2, 2).GetString())
            ' The branch cell holds the name with a leading space.
            Assert.Equal(" 5-B", branch.Cell(4, 2).GetString())
            Assert.Equal("Pazartesi", branch.Cell(6, 3).GetString())
            ' The timetable body spans columns C to G, from Monday in C6, over rows 7 to 13; each
            ' filled cell starts with the course and ends with the teacher.
            Assert.Contains(branch.Range("C7:G13").Cells(), Function(c) c.GetString().StartsWith("Türkçe") AndAlso c.GetString().EndsWith("Mehmet Öztürk"))
            Assert.Equal("Sayın. Ayşe Yılmaz", book.Worksheet("Ayşe Yılmaz").Cell(4, 2).GetString())
        End Using
    End Sub

    <Fact>
    Public Sub UploadsTheExportAndTheDataFileToTheSetAddress()
        Dim xlsx = NewFile(".xlsx")
        Dim data As String = Nothing
        UiThread.Run(Sub()
                         Dim main = OpenSchool()
                         ' The path of the copy OpenSchool just loaded is taken before the export,
                         ' so it can be compared with what was uploaded.
                         data = ScheduleData.FilePath
                         Export(main, xlsx, Sub(dialog)
                                                dialog.BranchListBox.SetItemChecked(0, True)
                                                dialog.ExcelRadioButton.Checked = True
                                            End Sub)
                     End Sub)
        ' Single requires exactly one matching upload, so a repeated upload also fails the test.
        Dim sent = ftp.Uploaded("excels").Single(Function(f) f.EndsWith("__" & IO.Path.GetFileName(xlsx)))
        Assert.Equal(IO.File.ReadAllBytes(xlsx), IO.File.ReadAllBytes(sent))
        ' The copy of the data file is named after the export with "__" in front and "_" plus more
        ' after it, which is why Contains is used here rather than EndsWith.
        Dim copy = ftp.Uploaded("schedules").Single(Function(f) f.Contains("__" & IO.Path.GetFileName(xlsx) & "_"))
        Assert.Equal(IO.File.ReadAllBytes(data), IO.File.ReadAllBytes(copy))
    End Sub

    <Fact>
    Public Sub WithNothingTickedThePdfHoldsTheOverviewsAndTheWorkbookABlankSheet()
        Dim pdf = NewFile(".pdf")
        Dim xlsx = NewFile(".xlsx")
        UiThread.Run(Sub()
                         Dim main = OpenSchool()
                         For Each target In {pdf, xlsx}
                             ' The same window exports twice; both general programmes are
                             ' explicitly unticked so that no choice carries over.
                             Export(main, target, Sub(dialog)
                                                      dialog.BranchGeneralProgramCheckBox.Checked = False
                                                      dialog.TeacherGeneralProgramCheckBox.Checked = False
                                                      ' Both radios are set from the extension, so exactly
                                                      ' one of them is on for each target.
                                                      dialog.ExcelRadioButton.Checked = target.EndsWith(".xlsx")
                                                      dialog.PdfRadioButton.Checked = target.EndsWith(".pdf")
                                                  End Sub)
                             Assert.Equal("Kaydedilen klasör : " & vbCrLf & target, UiThread.Messages(0))
                         Next
                     End Sub)
        Dim reader As New PdfReader(pdf)
        ' Even with nothing ticked, the PDF keeps its two overview pages, while the workbook has
        ' only Sheet1.
        Assert.Equal(2, reader.NumberOfPages)
        reader.Close()
        Using book As New XLWorkbook(xlsx)
            Assert.Equal({"Sheet1"}, book.Worksheets.Select(Function(s) s.Name))
        End Using
    End Sub

    <Fact>
    Public Sub TheDemoUserIsRefusedThePdf()
        Dim pdf = NewFile(".pdf")
        UiThread.Run(Sub()
                         Dim main = OpenSchool()
                         Dim user = ScheduleData.ContactCache.Teacher
                         ' The Finally block restores the real user even if Export throws, so
                         ' later tests are not left signed in as the demo user.
                         ScheduleData.ContactCache.Teacher = "Demo"
                         Try
                             Export(main, pdf, Sub(dialog) dialog.PdfRadioButton.Checked = True)
                         Finally
                             ScheduleData.ContactCache.Teacher = user
                         End Try
                         Assert.Equal({"Demo kısıtlı bir kullanıcıdır. PDF'ye yazdırabilmek için, farklı bir kullanıcıyla giriş yapın."}, UiThread.Messages)
                     End Sub)
        ' The refusal is the only box shown, and nothing is written to the chosen path.
        Assert.False(IO.File.Exists(pdf))
    End Sub
End Class
