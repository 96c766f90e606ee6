Imports System.IO.File

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Net.Mail
Imports System.Net
Imports System.Timers
Imports System.IO
Imports dir = System.IO.Directory
Imports file = System.IO.File
Imports System.Security.Cryptography
Imports Font = System.Drawing.Font
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Clicking StartButton hands straight off to RunDistribution, passing True and the tag "main".
    ''' </summary>
    Private Sub ShowMainSection(ByVal sender As Object, ByVal e As EventArgs) Handles StartButton.Click
        RunDistribution(True, "main")
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on every keystroke in CurrentPasswordBox and throws away the
    ''' Boolean result, so its only visible effect is refreshing ErrorList as the user types.
    ''' </summary>
    Private Sub OnPasswordSaveClick(ByVal sender As Object, ByVal e As EventArgs) Handles CurrentPasswordBox.TextChanged
        ValidatePassword()
    End Sub

    ''' <summary>
    ''' Runs all three checks in turn rather than stopping at the first failure, so ErrorList can
    ''' show up to three messages at once; the result is True only when none of the checks added an
    ''' error.
    ''' </summary>
    Private Function ValidatePassword() As Boolean
        Dim isValid As Boolean = True
        ErrorList.Items.Clear()
        ' The current password typed by the user is compared, case-sensitively and as plain text,
        ' against the value held in ScheduleData.ContactCache.Room.
        If CurrentPasswordBox.Text <> ScheduleData.ContactCache.Room Then
            ErrorList.Items.Add("Güncel parolanızı giriniz.")
            isValid = False
        End If
        ' Len returns 0 for an empty or Nothing text, so a blank new password fails here; a length
        ' of exactly 5 passes.
        If Len(NameTextBox2.Text) < 5 Then
            ErrorList.Items.Add("Parolanız en az 5 karakterden oluşmalıdır.")
            isValid = False
        End If
        ' NameTextBox2 holds the new password and CodeTextBox its repetition; when both are empty
        ' this check passes, but the length check above has already failed.
        If NameTextBox2.Text <> CodeTextBox.Text Then
            ErrorList.Items.Add("Yeni parolalar uyuşmuyor.")
            isValid = False
        End If
        Return isValid
    End Function

    Private Sub OnPlaceholderOne(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub OnPlaceholderTwo(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub OnPlaceholderThree(ByVal sender As Object, ByVal e As EventArgs) Handles ajs.Click
    End Sub

    Private Sub OnPlaceholderFour(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Selects the tab at index 13, which is the fourteenth page; it throws if MainTabs has fewer
    ''' pages, and no Handles clause wires it up here.
    ''' </summary>
    Private Sub SelectScheduleTab(ByVal sender As Object, ByVal e As EventArgs)
        MainTabs.TabPages(13).Select()
    End Sub

    ''' <summary>
    ''' Redraws the whole teacher timetable when the filter changes: index 0 shows every teacher,
    ''' and any other index shows only teachers whose Subject equals the selected item. The two
    ''' check boxes choose the cell text and colour, and with neither checked only the headers are
    ''' drawn.
    ''' </summary>
    Private Sub RebuildScheduleGrid(ByVal sender As Object, ByVal e As EventArgs) Handles FilterCombo.SelectedIndexChanged
        ' Painting stays off while thousands of cells are written and recoloured, then comes back
        ' on at the end of the method.
        Instance.ScheduleGrid.Redraw = False
        ScheduleGrid.Clear()
        ' Grid layout used by every view in this class: row 0 holds the headers, column 0 the day
        ' name, column 1 the hour label, and the data columns start at index 2.
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
        ' With merging enabled on column 0, the same day name repeated across MaxLoad consecutive
        ' rows can be shown as one merged cell.
        ScheduleGrid.set_MergeCol(0, True)
        Dim rowHour As Integer
        Dim rowDay As Integer
        Dim teacherIndex, hourIndex As Integer
        Dim headerIndex As Short
        Dim dayIndex As Byte
        Dim cellText As String
        ' The week is fixed at five days. Each day takes MaxLoad rows, so the grid row is
        ' day*MaxLoad+hour+1; with MaxLoad 8, day 2 hour 3 lands on row 20.
        For rowDay = 0 To 4
            For rowHour = 0 To ScheduleData.Plan.MaxLoad - 1
                ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 1, CStr(rowHour + 1) & ". Saat")
                ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 0, ScheduleData.Week.Names(rowDay))
            Next
        Next
        For headerIndex = 0 To ScheduleData.Plan.TeacherCount - 1
            ScheduleGrid.set_TextMatrix(0, 2 + headerIndex, ScheduleData.Teachers(headerIndex).Teacher)
        Next
        ' Every branch below repeats one slot formula: dayIndex*MaxLoad + hourIndex +
        ' (10-MaxLoad)*dayIndex simplifies to dayIndex*10 + hourIndex. The teacher arrays are
        ' therefore read with ten slots per day whatever MaxLoad is; for example, MaxLoad 8, day
        ' 2, hour 3 gives 16+3+4 = 23, the same as 20+3.
        If FilterCombo.SelectedIndex = 0 Then
            ' In teacher-only mode the cell shows Texts(slot), and its colour comes from a course
            ' reached in two steps: the teacher's Counts(slot) gives a branch index, and that
            ' branch's Counts(slot) gives a course index.
            If Instance.IncludeTeachersCheckBox.Checked And Not Instance.BranchesCheckBox.Checked Then
                For teacherIndex = 0 To ScheduleData.Plan.TeacherCount - 1
                    For dayIndex = 0 To 4
                        For hourIndex = 0 To ScheduleData.Plan.MaxLoad - 1
                            cellText = ""
                            cellText = ScheduleData.Teachers(teacherIndex).Texts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                            ' Only slots whose Marks flag is set get written; all other cells stay
                            ' empty after the Clear above.
                            If ScheduleData.Teachers(teacherIndex).Marks(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) Then
                                Instance.ScheduleGrid.set_TextMatrix(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1, teacherIndex + 2, cellText)
                                If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                    ' CellBackColor acts on the grid's current cell, so Col and
                                    ' Row have to be moved to the cell just written before the
                                    ' colour is assigned.
                                    Instance.ScheduleGrid.Col = teacherIndex + 2
                                    Instance.ScheduleGrid.Row = dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1
                                    ' A Counts value of -1 means no branch is attached to the
                                    ' slot. The colour lookup is skipped in that case, which also
                                    ' avoids indexing Branches with -1, and the cell keeps its
                                    ' default background.
                                    If Not ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Courses(ScheduleData.Branches(ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Tint
                                End If
                            End If
                        Next
                    Next
                Next
            End If
            ' In branch-only mode the cell shows Codes(slot), and it is tinted directly with the
            ' colour of the branch that Counts(slot) points to.
            If Not Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                For teacherIndex = 0 To ScheduleData.Plan.TeacherCount - 1
                    For dayIndex = 0 To 4
                        For hourIndex = 0 To ScheduleData.Plan.MaxLoad - 1
                            cellText = ""
                            cellText &= ScheduleData.Teachers(teacherIndex).Codes(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                            If ScheduleData.Teachers(teacherIndex).Marks(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) Then
                                Instance.ScheduleGrid.set_TextMatrix(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1, teacherIndex + 2, cellText)
                                If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                    Instance.ScheduleGrid.Col = teacherIndex + 2
                                    Instance.ScheduleGrid.Row = dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1
                                    If Not ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Branches(ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Tint
                                End If
                            End If
                        Next
                    Next
                Next
            End If
            ' With both boxes checked the cell reads "Code-Text", for example a code "9A" and a
            ' text "MAT" give "9A-MAT". The colour is taken from Assignments, indexed by the
            ' branch's Weights(slot).
            If Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                For teacherIndex = 0 To ScheduleData.Plan.TeacherCount - 1
                    For dayIndex = 0 To 4
                        For hourIndex = 0 To ScheduleData.Plan.MaxLoad - 1
                            If ScheduleData.Teachers(teacherIndex).Marks(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) Then
                                cellText = ""
                                cellText &= ScheduleData.Teachers(teacherIndex).Codes(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                                cellText &= "-"
                                cellText &= ScheduleData.Teachers(teacherIndex).Texts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                                Instance.ScheduleGrid.set_TextMatrix(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1, teacherIndex + 2, cellText)
                                Instance.ScheduleGrid.Col = teacherIndex + 2
                                Instance.ScheduleGrid.Row = dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1
                                If Not ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Assignments(ScheduleData.Branches(ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Weights(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Tint
                            End If
                        Next
                    Next
                Next
            End If
        Else
            ' The filtered branches below repeat the three modes above but skip, as whole columns,
            ' any teacher whose Subject differs from FilterCombo.SelectedItem. Headers are still
            ' written for every teacher, so the skipped columns appear empty rather than removed.
            If Instance.IncludeTeachersCheckBox.Checked And Not Instance.BranchesCheckBox.Checked Then
                For teacherIndex = 0 To ScheduleData.Plan.TeacherCount - 1
                    If ScheduleData.Teachers(teacherIndex).Subject = Instance.FilterCombo.SelectedItem Then
                        For dayIndex = 0 To 4
                            For hourIndex = 0 To ScheduleData.Plan.MaxLoad - 1
                                cellText = ""
                                cellText = ScheduleData.Teachers(teacherIndex).Texts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                                If ScheduleData.Teachers(teacherIndex).Marks(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) Then
                                    Instance.ScheduleGrid.set_TextMatrix(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1, teacherIndex + 2, cellText)
                                    If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                        Instance.ScheduleGrid.Col = teacherIndex + 2
                                        Instance.ScheduleGrid.Row = dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1
                                        If Not ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Courses(ScheduleData.Branches(ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Tint
                                    End If
                                End If
                            Next
                        Next
                    End If
                Next
            End If
            ' Branch-only mode under a filter: the same Codes text and branch tint as the
            ' unfiltered case, limited to the matching teachers.
            If Not Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                For teacherIndex = 0 To ScheduleData.Plan.TeacherCount - 1
                    If ScheduleData.Teachers(teacherIndex).Subject = Instance.FilterCombo.SelectedItem Then
                        For dayIndex = 0 To 4
                            For hourIndex = 0 To ScheduleData.Plan.MaxLoad - 1
                                cellText = ""
                                cellText &= ScheduleData.Teachers(teacherIndex).Codes(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                                If ScheduleData.Teachers(teacherIndex).Marks(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) Then
                                    Instance.ScheduleGrid.set_TextMatrix(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1, teacherIndex + 2, cellText)
                                    If Instance.IncludeTeachersCheckBox.Checked Or Instance.BranchesCheckBox.Checked Then
                                        Instance.ScheduleGrid.Col = teacherIndex + 2
                                        Instance.ScheduleGrid.Row = dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1
                                        If Not ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Branches(ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Tint
                                    End If
                                End If
                            Next
                        Next
                    End If
                Next
            End If
            ' Combined mode under a filter: the same "Code-Text" cells and Assignments colour as
            ' the unfiltered case, limited to the matching teachers.
            If Instance.IncludeTeachersCheckBox.Checked And Instance.BranchesCheckBox.Checked Then
                For teacherIndex = 0 To ScheduleData.Plan.TeacherCount - 1
                    If ScheduleData.Teachers(teacherIndex).Subject = Instance.FilterCombo.SelectedItem Then
                        For dayIndex = 0 To 4
                            For hourIndex = 0 To ScheduleData.Plan.MaxLoad - 1
                                If ScheduleData.Teachers(teacherIndex).Marks(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) Then
                                    cellText = ""
                                    cellText &= ScheduleData.Teachers(teacherIndex).Codes(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                                    cellText &= "-"
                                    cellText &= ScheduleData.Teachers(teacherIndex).Texts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)
                                    Instance.ScheduleGrid.set_TextMatrix(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1, teacherIndex + 2, cellText)
                                    Instance.ScheduleGrid.Col = teacherIndex + 2
                                    Instance.ScheduleGrid.Row = dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + 1
                                    If Not ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex) = -1 Then Instance.ScheduleGrid.CellBackColor = ScheduleData.Assignments(ScheduleData.Branches(ScheduleData.Teachers(teacherIndex).Counts(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Weights(dayIndex * ScheduleData.Plan.MaxLoad + hourIndex + (10 - ScheduleData.Plan.MaxLoad) * dayIndex)).Tint
                                End If
                            Next
                        Next
                    End If
                Next
            End If
        End If
        Instance.ScheduleGrid.Redraw = True
    End Sub

    ''' <summary>
    ''' Compares the installed version with the title of the page shown in PreviewBrowser; when the
    ''' title does not contain ProductVersion as a substring, it offers to start the updater.
    ''' </summary>
    Private Sub CheckForUpdate(ByVal sender As Object, ByVal e As EventArgs) Handles alq.Click
        MyBase.Show()
        Dim pageTitle As String
        ' Without the version page (no connection, or no browser engine to load it) the check ends
        ' with the sign-in's message for a server that does not answer.
        Try
            ' The version page is expected to be already loaded in PreviewBrowser; this method
            ' starts no navigation itself.
            pageTitle = PreviewBrowser.Document.Title
        Catch ex As Exception
            MsgBox("Sunucu yanıt vermedi!")
            Exit Sub
        End Try
        Dim currentVersion As String = Application.ProductVersion
        If pageTitle.Contains(currentVersion) Then
            MsgBox("ALNENOR Güncel.", MsgBoxStyle.OkOnly)
        Else
            Dim answer As Object = MsgBox("Yeni güncelleme mevcut. Şimdi indirmek ister misiniz?", MsgBoxStyle.YesNo)
            If answer = MsgBoxResult.Yes Then
                ' ALNENOR_Update.exe is launched from the startup folder, hidden, without waiting
                ' for it. End then stops this process at once, so no form-closing or cleanup
                ' handlers run and any unsaved state in memory is lost.
                Shell(Application.StartupPath & "\ALNENOR_Update.exe", AppWinStyle.Hide, False, -1)
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds an empty grid skeleton with the same day and hour rows as the other views.
    ''' Depending on which radio button is checked, the columns get branch Subjects or teacher
    ''' names, and ScheduleData.RenderGrid in mode 1 then fills the cells.
    ''' </summary>
    Private Sub BuildGridHeaders(ByVal sender As Object, ByVal e As EventArgs) Handles BranchFilterComboBox.SelectedIndexChanged
        ScheduleGrid.Clear()
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
        Dim rowHour As Integer
        Dim rowDay As Integer
        Dim columnIndex As Short
        For rowDay = 0 To 4
            For rowHour = 0 To ScheduleData.Plan.MaxLoad - 1
                ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 1, CStr(rowHour + 1) & ". Saat")
                ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 0, ScheduleData.Week.Names(rowDay))
            Next
        Next
        ScheduleGrid.set_MergeCol(0, True)
        ' The two radio checks are independent Ifs; if neither is checked, no column headers are
        ' written and only the row labels remain.
        If BranchColumnRadio.Checked Then
            For columnIndex = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + columnIndex, ScheduleData.Branches(columnIndex).Subject)
            Next
        End If
        If ByTeacherRadio.Checked Then
            For columnIndex = 0 To ScheduleData.Plan.TeacherCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + columnIndex, ScheduleData.Teachers(columnIndex).Teacher)
            Next
        End If
        ScheduleData.RenderGrid(1, "htr_bga")
    End Sub

    ''' <summary>
    ''' Fills fields TextBox1 to TextBox8 on the page loaded in FormBrowser with the current time
    ''' (twice), processor ids, host name, an empty value, the cached contact's Teacher, the program
    ''' version and the Windows user name, then clicks Button1 to submit the form.
    ''' </summary>
    Private Sub FillWebForm(ByVal sender As Object, ByVal e As EventArgs) Handles alx.Click
        Try
            ' GetElementById returns Nothing for a missing id, so the next member access throws.
            ' Fields already filled stay filled, Button1 is not clicked, and the empty Catch means
            ' the user sees no message.
            FormBrowser.Document.GetElementById("TextBox1").InnerText = CStr(Now)
            FormBrowser.Document.GetElementById("TextBox2").InnerText = CStr(Now)
            FormBrowser.Document.GetElementById("TextBox3").InnerText = GetProcessorIds()
            FormBrowser.Document.GetElementById("TextBox4").InnerText = Dns.GetHostName()
            FormBrowser.Document.GetElementById("TextBox5").InnerText = ""
            FormBrowser.Document.GetElementById("TextBox6").InnerText = ScheduleData.ContactCache.Teacher
            FormBrowser.Document.GetElementById("TextBox7").InnerText = ProgramVersion()
            FormBrowser.Document.GetElementById("TextBox8").InnerText = Environment.UserName
            FormBrowser.Document.GetElementById("Button1").InvokeMember("Click")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnPlaceholderFive(ByVal sender As Object, ByVal e As EventArgs) Handles add.TextChanged
    End Sub

    Private Sub OnPlaceholderSix(ByVal sender As Object, ByVal e As EventArgs) Handles ako.SelectedIndexChanged
    End Sub

    Private Sub OnPlaceholderSeven(ByVal sender As Object, ByVal e As EventArgs) Handles adc.TextChanged
    End Sub

    ''' <summary>
    ''' Copies the shared DistributionStatus text into InfoLabel1; no Handles clause wires it up
    ''' here.
    ''' </summary>
    Private Sub ShowStatusMessage(ByVal sender As Object, ByVal e As EventArgs)
        InfoLabel1.Text = ScheduleData.DistributionStatus
    End Sub

    ''' <summary>
    ''' Adds one second per timer tick and shows the total through FormatClock. The shown time is
    ''' right only if DistributionTimer's interval is one second, and ElapsedSeconds is not reset
    ''' here.
    ''' </summary>
    Private Sub OnRefreshTick(ByVal sender As Object, ByVal e As EventArgs) Handles DistributionTimer.Tick
        ElapsedSeconds += 1
        ElapsedTimeLabel.Text = FormatClock(ElapsedSeconds)
    End Sub

    Private Sub OnPaintPanel(ByVal sender As Object, ByVal e As PaintEventArgs) Handles anc.Paint
    End Sub

    Private Sub OnPlaceholderEight(ByVal sender As Object, ByVal e As EventArgs) Handles adb.TextChanged
    End Sub

    ''' <summary>
    ''' Whether OptionsPanel is enabled follows the override check box. When nothing has been
    ''' distributed yet, the grid is cleared back to its empty day and hour layout before the column
    ''' headers are rewritten.
    ''' </summary>
    Private Sub RefreshSchedule(ByVal sender As Object, ByVal e As EventArgs) Handles OverrideCheckBox.CheckedChanged
        OptionsPanel.Enabled = OverrideCheckBox.Checked
        Dim index, dayIndex As Short
        Dim teacherIndex, rowDay, rowHour As Integer
        Dim hourIndex As Short
        ' When a distribution exists, the grid is not cleared, so the headers below are written
        ' over the cells that are already there.
        If Not ScheduleData.IsDistributed Then
            ScheduleGrid.Clear()
            ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
            For rowDay = 0 To 4
                For rowHour = 0 To ScheduleData.Plan.MaxLoad - 1
                    ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 1, CStr(rowHour + 1) & ". Saat")
                    ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 0, ScheduleData.Week.Names(rowDay))
                Next
            Next
            ScheduleGrid.set_MergeCol(0, True)
        End If
        If BranchColumnRadio.Checked Then
            For index = 0 To ScheduleData.Plan.BranchCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + index, ScheduleData.Branches(index).Subject)
            Next
        End If
        If ByTeacherRadio.Checked Then
            For index = 0 To ScheduleData.Plan.TeacherCount - 1
                ScheduleGrid.set_TextMatrix(0, 2 + index, ScheduleData.Teachers(index).Teacher)
            Next
        End If
        If Not OverrideCheckBox.Checked Then
            For teacherIndex = 0 To ScheduleData.Plan.BranchCount - 1
                For index = 0 To 49
                    If dayIndex = 3 Then
                        If ScheduleData.Branches(index).Locks(dayIndex) Then
                            Instance.ScheduleGrid.set_TextMatrix(hourIndex + 1, teacherIndex + 2, CStr(ScheduleData.Branches(teacherIndex).Marks(hourIndex)))
                        End If
                    End If
                Next
            Next
        End If
    End Sub

    Private Sub OnPlaceholderNine(ByVal sender As Object, ByVal e As EventArgs) Handles afa.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' ActionButton does two jobs, chosen by its caption: with the reset caption it wipes the
    ''' distributed timetable after a critical yes/no prompt; with any other caption it only asks a
    ''' running distribution to stop.
    ''' </summary>
    Private Sub ResetDistribution(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.Click
        If ActionButton.Text = "Dağıtımı Sıfırla" Then
            ' The stop request is cleared before the prompt, so it is reset even if the user then
            ' answers No.
            IsStopRequested = False
            If MsgBox("Dağıtılmış programınız kalıcı olarak silecektir! Devam etmek istiyor musunuz?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
                InfoLabel1.Text = "Lütfen bekleyiniz..."
                ' Refresh forces the "please wait" text to paint immediately, before the reset
                ' work starts on the same thread.
                InfoLabel1.Refresh()
                ' Order matters here: the timetable is reset and the saved-distribution flag is
                ' cleared before StopDeployment runs and the grid is redrawn through RenderGrid
                ' mode 2.
                ResetTimetable(True, "")
                ScheduleData.Plan.HasSavedDistribution = False
                AppendLog("Program sıfırlandı...")
                StopDeployment(0, "Button2_Click", False, False)
                ScheduleData.RenderGrid(2, "oppopoassh")
            End If
        Else
            ' The stop path sets both IsStopRequested and KeepSearching; nothing is reset or
            ' redrawn in this branch.
            IsStopRequested = True
            ScheduleData.KeepSearching = False
        End If
    End Sub

    Private Sub OnPlaceholderTen(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Runs on any change of BranchColumnRadio, whether it becomes checked or unchecked, and
    ''' disables ButtonFlowPanel either way.
    ''' </summary>
    Private Sub DisableOptionsPanel(ByVal sender As Object, ByVal e As EventArgs) Handles BranchColumnRadio.CheckedChanged
        ButtonFlowPanel.Enabled = False
    End Sub

    Private Sub OnPlaceholderEleven(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
    End Sub

    ''' <summary>
    ''' Raised by FilterCombo's text changes, while the same combo's SelectedIndexChanged drives
    ''' RebuildScheduleGrid. Each handler clears the grid first, so whichever runs last decides
    ''' whether teacher or branch columns are shown.
    ''' </summary>
    Private Sub RefreshTeacherGrid(ByVal sender As Object, ByVal e As EventArgs) Handles FilterCombo.TextChanged
        ScheduleGrid.Clear()
        ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
        ScheduleGrid.set_MergeCol(0, True)
        Dim rowHour As Integer
        Dim rowDay As Integer
        Dim branchIndex, slotIndex As Integer
        Dim headerIndex As Short
        For rowDay = 0 To 4
            For rowHour = 0 To ScheduleData.Plan.MaxLoad - 1
                ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 1, CStr(rowHour + 1) & ". Saat")
                ScheduleGrid.set_TextMatrix(rowDay * ScheduleData.Plan.MaxLoad + rowHour + 1, 0, ScheduleData.Week.Names(rowDay))
            Next
        Next
        ' Columns here are branches headed by Title, unlike the teacher names used in
        ' RebuildScheduleGrid.
        For headerIndex = 0 To ScheduleData.Plan.BranchCount - 1
            ScheduleGrid.set_TextMatrix(0, 2 + headerIndex, ScheduleData.Branches(headerIndex).Title)
        Next
        ' Index 0 shows every slot's label. Any other index keeps only the slots whose Texts value
        ' equals the selected item, and the other cells stay blank.
        If FilterCombo.SelectedIndex = 0 Then
            For branchIndex = 0 To ScheduleData.Plan.BranchCount - 1
                For slotIndex = 0 To ScheduleData.Week.Count - 1
                    ' Here the slot index maps straight to row slotIndex+1 for Week.Count slots,
                    ' without the ten-slots-per-day conversion the teacher view uses.
                    ScheduleGrid.set_TextMatrix(slotIndex + 1, branchIndex + 2, ScheduleData.Branches(branchIndex).Labels(slotIndex))
                Next
            Next
        Else
            For branchIndex = 0 To ScheduleData.Plan.BranchCount - 1
                For slotIndex = 0 To ScheduleData.Week.Count - 1
                    If ScheduleData.Branches(branchIndex).Texts(slotIndex) = FilterCombo.SelectedItem Then
                        ScheduleGrid.set_TextMatrix(slotIndex + 1, branchIndex + 2, ScheduleData.Branches(branchIndex).Labels(slotIndex))
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes every stored teacher from the data file. It first requires loaded data, no
    ''' assignments left and a status other than preparing or distributing. If a distribution
    ''' exists, it needs a second confirmation and cancels that distribution before touching the
    ''' file.
    ''' </summary>
    Private Sub DeleteAllTeachers(ByVal sender As Object, ByVal e As EventArgs) Handles aip.Click
        If ScheduleData.IsLoaded Then
            If ScheduleData.Plan.AssignmentCount > 0 Then
                MsgBox("Ders Dağılımı sekmesinden bütün atamaları sildikten sonra bu işlemi gerçekleştirebilirsiniz.", MsgBoxStyle.Information)
            Else
                If ScheduleData.DistributionStatus <> "Hazırlanılıyor..." And ScheduleData.DistributionStatus <> "Dağıtılıyor..." Then
                    If ScheduleData.Plan.TeacherCount > 0 Then
                        Dim recordIndex As Integer
                        Dim answer As Short = MsgBox("Kayıtlı bütün öğretmenleri silmek istediğinizden emin misiniz?", MsgBoxStyle.YesNo)
                        If answer = MsgBoxResult.Yes Then
                            If ScheduleData.IsDistributed Then
                                If MsgBox(ScheduleData.MessageTexts(3), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
                                ScheduleData.Plan.HasSavedDistribution = False
                                CancelDeployment(0, "", False, False)
                            End If
                            ' The file is read as random-access records of length 5000; record 1
                            ' is the counts record that this method rewrites.
                            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, 5000)
                            FileGet(1, ScheduleData.CodeList, 1)
                            ' The teacher count is taken from the first field of record 1, and
                            ' CByte throws if that field is not a number from 0 to 255.
                            ScheduleData.Plan.TeacherCount = CByte(ScheduleData.CodeList.Names(0))
                            If ScheduleData.Plan.TeacherCount <> 0 Then ReDim ScheduleData.Teachers(ScheduleData.Plan.TeacherCount - 1)
                            If ScheduleData.Plan.TeacherCount <> 0 Then ReDim ScheduleData.Teachers(ScheduleData.Plan.TeacherCount - 1)
                            FilterCombo.Items.Add("Tümü")
                            recordIndex = 1
                            ' Every record is scanned, record 1 included. Only records marked
                            ' "Öğretmen" in field 41 with "True" in field 42 are changed, so
                            ' record 1, which this code writes with the "Sayılar" marker, never
                            ' matches the teacher test.
                            Do Until EOF(1)
                                FileGet(1, ScheduleData.CodeList, recordIndex)
                                If ScheduleData.CodeList.Names(41) = "Öğretmen" And ScheduleData.CodeList.Names(42) = "True" Then
                                    ' A matching teacher is deactivated in place: its first four
                                    ' fields are blanked and its active flag is set to "False", so
                                    ' the record position is kept but no longer counts as an
                                    ' active teacher.
                                    ScheduleData.CodeList.Names(0) = ""
                                    ScheduleData.CodeList.Names(1) = ""
                                    ScheduleData.CodeList.Names(2) = ""
                                    ScheduleData.CodeList.Names(3) = ""
                                    ScheduleData.CodeList.Names(42) = CStr(False)
                                    FilePut(1, ScheduleData.CodeList, recordIndex)
                                    ' The same buffer is then reused to rewrite record 1 with a
                                    ' teacher count of 0 and the current course, branch and
                                    ' assignment counts. The next FileGet reloads the buffer, so
                                    ' this overwrite does not affect the scan.
                                    ScheduleData.CodeList.Names(0) = CStr(0)
                                    ScheduleData.CodeList.Names(1) = CStr(ScheduleData.Plan.CourseCount)
                                    ScheduleData.CodeList.Names(2) = CStr(ScheduleData.Plan.BranchCount)
                                    ScheduleData.CodeList.Names(3) = CStr(ScheduleData.Plan.AssignmentCount)
                                    ScheduleData.CodeList.Names(41) = "Sayılar"
                                    ScheduleData.CodeList.Names(42) = CStr(True)
                                    FilePut(1, ScheduleData.CodeList, 1)
                                End If
                                recordIndex += 1
                            Loop
                            FileClose(1)
                            ' The on-screen counters are refreshed only after FileClose, so they
                            ' reflect the file as it was just written.
                            RefreshCounters()
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBox("Kayıtlı öğretmen bulunmamaktadır.", MsgBoxStyle.OkOnly)
                    End If
                Else
                    MsgBox(ScheduleData.MessageTexts(4), MsgBoxStyle.OkOnly)
                End If
            End If
        Else
            MsgBox(ScheduleData.MessageTexts(0), MsgBoxStyle.OkOnly)
        End If
    End Sub

End Class
