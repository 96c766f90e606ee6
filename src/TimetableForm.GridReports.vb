' Builds three schedule reports on the shared Views.DefInstance form and toggles which teacher and
' branch time slots are open. The three report handlers reset the shared ScheduleGrid's rows,
' columns, widths and labels on each run, because the grid keeps whatever the previous report
' left. They lay out the form in twips through the VB6 conversion helpers, centre each control,
' fill the cells from ScheduleData and show the form modally. Slots are indexed as day * 10 +
' hour. The two slot handlers flip one slot's flag, pass the change to UpdateTeacherField or
' UpdateBranchField and recolour its button. They undo the change when too few open slots would
' remain or when the double-lesson blocks no longer fit.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid with one column per teacher and one row per day-hour pair, putting each
    ''' teacher's slot name and label in the cells.
    ''' </summary>
    Private Sub TeachersReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles TeachersReportButton.Click
        Views.DefInstance.ScheduleGrid.Clear()
        Views.DefInstance.ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
        Dim i As Integer
        Dim se As Short
        Dim j As Integer
        i = 0
        j = 1
        ' Rows and Cols are set to small totals before the fixed counts, so the fixed rows and
        ' columns stay below the totals whatever shape an earlier report left the grid in.
        Views.DefInstance.ScheduleGrid.Rows = 2
        Views.DefInstance.ScheduleGrid.FixedRows = 1
        Views.DefInstance.ScheduleGrid.Cols = 3
        Views.DefInstance.ScheduleGrid.FixedCols = 2
        ' Two fixed columns hold the day name and the hour label, so 20 teachers give 22 columns.
        Views.DefInstance.ScheduleGrid.Cols = ScheduleData.Plan.TeacherCount + Views.DefInstance.ScheduleGrid.FixedCols
        ' The 36 data rows must cover every row written below, so 5 * MaxLoad must stay at or
        ' below 36.
        Views.DefInstance.ScheduleGrid.Rows = 36 + Views.DefInstance.ScheduleGrid.FixedRows
        For i = 0 To ScheduleData.Plan.TeacherCount - 1
            Views.DefInstance.ScheduleGrid.set_TextMatrix(1, 2 + i, ScheduleData.Teachers(i).Subject)
        Next i
        ' The grid width is fixed at 20000 twips however many teachers there are, so the columns
        ' narrow as teachers are added.
        Views.DefInstance.ScheduleGrid.Width = VB6.TwipsToPixelsX(20000)

        Views.DefInstance.ScheduleGrid.set_ColWidth(0, 1000)
        Views.DefInstance.ScheduleGrid.set_ColWidth(1, 1000)
        ' The two fixed columns take 2000 twips and the rest is shared evenly; for example, 20
        ' teachers get (20000 - 2000) / 20 = 900 twips each. With no teachers, Cols is 2 and this
        ' loop does not run, so nothing is divided by zero.
        For i = 2 To Views.DefInstance.ScheduleGrid.Cols - 1
            Views.DefInstance.ScheduleGrid.set_ColWidth(i, (VB6.PixelsToTwipsX(Views.DefInstance.ScheduleGrid.Width) - 2000) / (Views.DefInstance.ScheduleGrid.Cols - 2))
        Next i

        ' The form is 1000 twips wider than the grid, which leaves a 500-twip margin on each side
        ' once the grid is centred below.
        Views.DefInstance.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Views.DefInstance.ScheduleGrid.Width) + 1000)
        Views.DefInstance.BranchLabel.Text = ""
        Views.DefInstance.TitleLabel.Text = "Öğretmenler-Genel Ders Programı"
        ' Each control is centred as (form width - control width) / 2, worked in twips and
        ' converted back to pixels; for example, a 21000-twip form and an 8000-twip label give
        ' Left = 6500 twips.
        Views.DefInstance.HeaderLabel1.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.HeaderLabel1.Width)) / 2)
        Views.DefInstance.HeaderLabel2.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.HeaderLabel2.Width)) / 2)
        Views.DefInstance.SchoolLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.SchoolLabel.Width)) / 2)
        Views.DefInstance.TitleLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.TitleLabel.Width)) / 2)
        Views.DefInstance.InfoLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.InfoLabel.Width)) / 2)
        Views.DefInstance.BranchLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.BranchLabel.Width)) / 2)
        Views.DefInstance.ScheduleGrid.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.ScheduleGrid.Width)) / 2)
        Views.DefInstance.ScheduleGrid.Top = VB6.TwipsToPixelsY(1600)
        ' Each of the Week.Count slots gets 300 twips; for example, 50 slots give 15000 twips.
        Views.DefInstance.ScheduleGrid.Height = VB6.TwipsToPixelsY(ScheduleData.Week.Count * 300)
        Views.DefInstance.ScheduleGrid.Font = VB6.FontChangeSize(Views.DefInstance.ScheduleGrid.Font, 8)
        ' The school line joins four Plan fields with spaces and puts the last one in parentheses.
        Views.DefInstance.SchoolLabel.Text = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
        Views.DefInstance.FooterLabel.Text = ScheduleData.Plan.Caption
        i = 0
        ' The Do...Loop Until body runs for days 0 to 4, so exactly five days are labelled, each
        ' with MaxLoad hour rows.
        Do
            For j = 0 To ScheduleData.Plan.MaxLoad - 1
                ' Rows are ordered by day, then hour: row = day * MaxLoad + hour + 1. For
                ' example, with 7 hours a day, the third hour of the third day is row 2 * 7 + 2 +
                ' 1 = 17. Slot se (day * 10 + hour) is written to that row through ToColumn.
                Views.DefInstance.ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + j + 1, 1, j + 1 & ". Saat")
                Views.DefInstance.ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + j + 1, 0, ScheduleData.Week.Names(i))
            Next
            i = i + 1
        Loop Until i > 4
        ' Column 0 is marked mergeable, so the day name repeated on each hour row of the same day
        ' can show as one merged cell.
        Views.DefInstance.ScheduleGrid.set_MergeCol(0, True)
        For i = 0 To ScheduleData.Plan.TeacherCount - 1
            ' Row 0 is the header, so each teacher's column is titled with that teacher's Subject.
            Views.DefInstance.ScheduleGrid.set_TextMatrix(0, i + 2, ScheduleData.Teachers(i).Subject)
            For se = 0 To ScheduleData.Week.Count - 1
                ' Each day has 10 slot indexes but only MaxLoad hours are shown. With MaxLoad 7,
                ' slot 16 (hour 6) is written and slot 17 (hour 7) is skipped. CByte limits se to
                ' 0–255.
                If se Mod 10 < ScheduleData.Plan.MaxLoad Then Views.DefInstance.ScheduleGrid.set_TextMatrix(ScheduleData.ToColumn(CByte(se)) + 1, i + 2, ScheduleData.Teachers(i).Names(se) & "  " & ScheduleData.Teachers(i).Labels(se))
            Next
        Next i

        ' ShowDialog blocks until the report form is closed.
        Views.DefInstance.ShowDialog()
    End Sub


    ''' <summary>
    ''' Builds the same day-hour grid with one column per branch, titled with the branch's Title.
    ''' Each cell shows the branch's code and text for that slot, separated by "---".
    ''' </summary>
    Private Sub BranchesReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles BranchesReportButton.Click
        Views.DefInstance.ScheduleGrid.Clear()
        Views.DefInstance.ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
        Dim i As Integer
        Dim se As Short
        Dim j As Integer
        i = 0
        j = 1
        Views.DefInstance.ScheduleGrid.Rows = 2
        Views.DefInstance.ScheduleGrid.FixedRows = 1
        Views.DefInstance.ScheduleGrid.Cols = 3
        Views.DefInstance.ScheduleGrid.FixedCols = 2
        ' Two fixed columns plus one per branch; for example, 15 branches give 17 columns.
        Views.DefInstance.ScheduleGrid.Cols = ScheduleData.Plan.BranchCount + Views.DefInstance.ScheduleGrid.FixedCols
        Views.DefInstance.ScheduleGrid.Rows = 36 + Views.DefInstance.ScheduleGrid.FixedRows
        For i = 0 To ScheduleData.Plan.BranchCount - 1
            ' Branch titles go straight into header row 0, and later writes do not touch that row.
            Views.DefInstance.ScheduleGrid.set_TextMatrix(0, 2 + i, ScheduleData.Branches(i).Title)
        Next i
        ' This report uses 20200 twips and narrower fixed columns of 800 twips each; for example,
        ' 15 branches get (20200 - 1600) / 15 = 1240 twips per column.
        Views.DefInstance.ScheduleGrid.Width = VB6.TwipsToPixelsX(20200)

        Views.DefInstance.ScheduleGrid.set_ColWidth(0, 800)
        Views.DefInstance.ScheduleGrid.set_ColWidth(1, 800)
        For i = 2 To Views.DefInstance.ScheduleGrid.Cols - 1
            Views.DefInstance.ScheduleGrid.set_ColWidth(i, (VB6.PixelsToTwipsX(Views.DefInstance.ScheduleGrid.Width) - 1600) / (Views.DefInstance.ScheduleGrid.Cols - 2))
        Next i

        Views.DefInstance.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Views.DefInstance.ScheduleGrid.Width) + 1000)
        ' BranchLabel is emptied, and this report does not re-centre it the way the teacher report
        ' does.
        Views.DefInstance.BranchLabel.Text = ""
        Views.DefInstance.TitleLabel.Text = "Şubeler-Genel Ders Programı"
        Views.DefInstance.HeaderLabel1.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.HeaderLabel1.Width)) / 2)
        Views.DefInstance.HeaderLabel2.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.HeaderLabel2.Width)) / 2)
        Views.DefInstance.SchoolLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.SchoolLabel.Width)) / 2)
        Views.DefInstance.TitleLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.TitleLabel.Width)) / 2)
        Views.DefInstance.InfoLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.InfoLabel.Width)) / 2)
        Views.DefInstance.ScheduleGrid.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.ScheduleGrid.Width)) / 2)
        ' The grid starts 100 twips higher than in the teacher report.
        Views.DefInstance.ScheduleGrid.Top = VB6.TwipsToPixelsY(1500)
        Views.DefInstance.ScheduleGrid.Height = VB6.TwipsToPixelsY(ScheduleData.Week.Count * 300)
        Views.DefInstance.ScheduleGrid.Font = VB6.FontChangeSize(Views.DefInstance.ScheduleGrid.Font, 8)
        Views.DefInstance.SchoolLabel.Text = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
        i = 0
        Do
            For j = 0 To ScheduleData.Plan.MaxLoad - 1
                Views.DefInstance.ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + j + 1, 1, j + 1 & ". Saat")
                Views.DefInstance.ScheduleGrid.set_TextMatrix((i * ScheduleData.Plan.MaxLoad) + j + 1, 0, ScheduleData.Week.Names(i))
            Next
            i = i + 1
        Loop Until i > 4
        Views.DefInstance.ScheduleGrid.set_MergeCol(0, True)
        For i = 0 To ScheduleData.Plan.BranchCount - 1
            For se = 0 To ScheduleData.Week.Count - 1
                ' The same MaxLoad filter as the teacher report applies, so hours past MaxLoad in
                ' each day's block of 10 stay empty.
                If se Mod 10 < ScheduleData.Plan.MaxLoad Then Views.DefInstance.ScheduleGrid.set_TextMatrix(ScheduleData.ToColumn(CByte(se)) + 1, i + 2, ScheduleData.Branches(i).Codes(se) & "---" & ScheduleData.Branches(i).Texts(se))
            Next
        Next i
        Views.DefInstance.ShowDialog()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached to an event elsewhere.
    ''' </summary>
    Private Sub ClearBranchNameClick(ByVal sender As Object, ByVal e As EventArgs)

        ' Entry 20 is a fixed index; no other branch's title is changed.
        ScheduleData.Branches(20).Title = ""

    End Sub
    ''' <summary>
    ''' Shows the weekly timetable of the branch picked in BranchComboBox2, with hours as rows and
    ''' the five days as columns. Each cell holds the slot's name and label on two lines.
    ''' </summary>
    Private Sub BranchReportClick(ByVal sender As Object, ByVal e As EventArgs) Handles BranchReportButton.Click

        Dim i As Integer
        Dim j As Integer
        Dim gu As Integer
        i = 0
        j = 1
        Views.DefInstance.Height = VB6.TwipsToPixelsY(12000)
        ' One header row plus 7 hour rows and one hour column plus 5 day columns, so MaxLoad must
        ' stay at or below 7 for the hour labels to fit.
        Views.DefInstance.ScheduleGrid.Rows = 8
        Views.DefInstance.ScheduleGrid.FixedRows = 1
        Views.DefInstance.ScheduleGrid.Cols = 6
        Views.DefInstance.ScheduleGrid.FixedCols = 1
        ' The 8 rows of 750 twips total 6000 twips, which leaves 500 twips of the 6500-twip grid
        ' below the last row.
        Views.DefInstance.ScheduleGrid.Height = VB6.TwipsToPixelsY(6500)
        ' Clear runs after the resize here, and it empties only the cell text.
        Views.DefInstance.ScheduleGrid.Clear()
        Views.DefInstance.ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
        Views.DefInstance.HeaderLabel1.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.HeaderLabel1.Width)) / 2)
        Views.DefInstance.HeaderLabel2.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.HeaderLabel2.Width)) / 2)
        Views.DefInstance.SchoolLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.SchoolLabel.Width)) / 2)
        Views.DefInstance.TitleLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.TitleLabel.Width)) / 2)
        Views.DefInstance.InfoLabel.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.InfoLabel.Width)) / 2)
        ' Column widths total 1000 + 5 * 1750 = 9750 twips.
        Views.DefInstance.ScheduleGrid.set_ColWidth(0, 1000)
        Views.DefInstance.ScheduleGrid.set_ColWidth(1, 1750)
        Views.DefInstance.ScheduleGrid.set_ColWidth(2, 1750)
        Views.DefInstance.ScheduleGrid.set_ColWidth(3, 1750)
        Views.DefInstance.ScheduleGrid.set_ColWidth(4, 1750)
        Views.DefInstance.ScheduleGrid.set_ColWidth(5, 1750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(0, 750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(1, 750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(2, 750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(3, 750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(4, 750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(5, 750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(6, 750)
        Views.DefInstance.ScheduleGrid.set_RowHeight(7, 750)
        ' With no branch selected, the title says so and the cells are left empty further down.
        If Instance.BranchComboBox2.SelectedIndex = -1 Then
            Views.DefInstance.TitleLabel.Text = "Şube seçilmedi."
        Else
            Views.DefInstance.TitleLabel.Text = VB6.GetItemString(Instance.BranchComboBox2, Instance.BranchComboBox2.SelectedIndex) & " Şubesi Ders Programı"
        End If
        ' The form width and grid width are not set in this method, so centring uses whatever
        ' values the designer or an earlier report left.
        Views.DefInstance.ScheduleGrid.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Views.DefInstance.Width) - VB6.PixelsToTwipsX(Views.DefInstance.ScheduleGrid.Width)) / 2)
        ' The footer sits 300 twips below the grid's bottom edge, and the signature follows
        ' directly under the footer. Both depend on the grid's Top, which this method also leaves
        ' unchanged.
        Views.DefInstance.FooterLabel.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Views.DefInstance.ScheduleGrid.Top) + VB6.PixelsToTwipsY(Views.DefInstance.ScheduleGrid.Height) + 300)
        Views.DefInstance.SignatureLabel.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Views.DefInstance.FooterLabel.Top) + VB6.PixelsToTwipsY(Views.DefInstance.FooterLabel.Height) + 0)

        For i = 0 To 4
            Views.DefInstance.ScheduleGrid.set_TextMatrix(0, i + 1, ScheduleData.Week.Names(i))
        Next i
        i = 0
        j = 1
        For i = 0 To ScheduleData.Plan.MaxLoad - 1
            ' Str puts a leading space before positive numbers, so the labels read " 1. Saat" and
            ' so on.
            Views.DefInstance.ScheduleGrid.set_TextMatrix(i + 1, 0, Str(i + 1) & ". Saat")
        Next
        Views.DefInstance.ScheduleGrid.set_MergeCol(0, True)
        Views.DefInstance.SchoolLabel.Text = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
        Views.DefInstance.BranchLabel.Text = VB6.GetItemString(Instance.BranchComboBox2, Instance.BranchComboBox2.SelectedIndex)
        Views.DefInstance.FooterLabel.Text = ScheduleData.Plan.Caption
        ' The info line builds in the text of DetailBox and the current date from Today.
        Views.DefInstance.InfoLabel.Text = "        " & Instance.DetailBox.Text & "   Eğitim-Öğretim yılında  " & Today & "  tarihinden itibaren uygulanacak olan programda haftalık ders çizelgeniz aşağıya çıkarılmıştır."

        If Not Instance.BranchComboBox2.SelectedIndex = -1 Then
            i = 0
            j = 1
            ' i is the hour row and j the day column, so slot gu lands at row (gu Mod 10) + 1 and
            ' column (gu \ 10) + 1. For example, slot 23 goes to row 4 of column 3.
            For gu = 0 To ScheduleData.Week.Count - 1
                ' Chr(13) & Chr(10) splits each cell into the slot's name and its label.
                Views.DefInstance.ScheduleGrid.set_TextMatrix(i + 1, j, ScheduleData.Branches(Instance.BranchComboBox2.SelectedIndex).Names(gu) & Chr(13) & Chr(10) & ScheduleData.Branches(Instance.BranchComboBox2.SelectedIndex).Labels(gu))
                i = i + 1
                ' A day holds 10 slots (day * 10 + period), so the next day's column starts after 10 rows.
                If i = 10 Then
                    i = 0
                    j = j + 1
                End If
            Next
        End If

        ' Passing 1 shows the form modally, with this form as its owner.
        VB6.ShowForm(Views.DefInstance, 1, Me)

    End Sub
    ''' <summary>
    ''' Toggles one teacher slot, where True in Flags marks it open. Closing a slot is undone if the
    ''' teacher would keep fewer open slots than CountLessons requires, or more double blocks than
    ''' adjacent open slots.
    ''' </summary>
    Private Sub TeacherSlotClick(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonGroup.Click
        ' Buttons in the group are numbered from 1 and slots from 0, so button n is slot n - 1 and
        ' ButtonGroup(index + 1) is the clicked button.
        Dim index As Short = ButtonGroup.GetIndex(sender) - 1
        Dim i As Integer
        Dim k As Integer
        Dim se As Short
        Dim newk As Integer
        Dim ke As String
        k = TeacherComboBox.SelectedIndex
        Dim ilkCagirilan As Integer
        ' Clicks with no teacher selected change nothing.
        If k <> -1 Then
            ke = ScheduleData.Teachers(TeacherComboBox.SelectedIndex).Subject
            If ScheduleData.Teachers(k).Flags(index) = True Then
                ' The flag is cleared before the checks so the counts below see the slot as
                ' closed. A rejection restores the flag, the field and the colour together.
                ScheduleData.Teachers(k).Flags(index) = False
                UpdateTeacherField(ScheduleData.Teachers(k).Subject, index, False)
                ButtonGroup(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
                ' CountLessons gives the number of slots the teacher must keep open, and
                ' ilkCagirilan is passed in still at 0.
                newk = CountLessons(k, ilkCagirilan)
                se = 0
                ' Counts the open slots left; for example, 20 required lessons with 21 open slots
                ' allow one closure, and a second closure leaves 19 and is undone.
                For i = 0 To ScheduleData.Week.Count - 1
                    If ScheduleData.Teachers(k).Flags(i) = True Then
                        se = se + 1
                    End If
                Next
                If se < newk Then
                    ScheduleData.Teachers(k).Flags(index) = True
                    UpdateTeacherField(ScheduleData.Teachers(k).Subject, index, True)
                    ButtonGroup(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
                    MsgBox("Bu öğretmen için daha fazla saat kapatılamaz!")
                Else
                    ''ikili ders alanı daralıyor
                    If CountDoubleBlocksOfTeacher(k) > CountAdjacentTeacherSlots(k) Then
                        ' Double blocks need adjacent open slots, so closing this slot is undone
                        ' when the blocks outnumber the adjacent slots that remain.
                        ScheduleData.Teachers(k).Flags(index) = True
                        UpdateTeacherField(ScheduleData.Teachers(k).Subject, index, True)
                        ButtonGroup(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
                        MsgBox("Bu öğretmen için ikili ders öbek alanını daralttınız!")
                    End If
                End If

            Else
                ' Reopening a slot only adds capacity, so it goes through without checks.
                ScheduleData.Teachers(k).Flags(index) = True
                UpdateTeacherField(ScheduleData.Teachers(k).Subject, index, True)
                ButtonGroup(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Branch version of the slot toggle. Active marks open slots, and closures are checked against
    ''' the branch's weekly hours and its double-lesson blocks.
    ''' </summary>
    Private Sub BranchSlotClick(ByVal sender As Object, ByVal e As EventArgs) Handles SlotButtons.Click
        Dim index As Short = SlotButtons.GetIndex(sender) - 1
        Dim i As Integer
        Dim k As Integer
        Dim se As Short
        Dim top As Integer
        k = BranchComboBox2.SelectedIndex
        If k <> -1 Then


            ' Closing marks the slot inactive and paints the button with QBColor 1 first. A
            ' rejected change repaints it with QBColor 14, the same colour as a reopened slot.
            If ScheduleData.Branches(k).Active(index) = True Then
                ScheduleData.Branches(k).Active(index) = False
                SlotButtons(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(1))
                UpdateBranchField(ScheduleData.Branches(k).Title, index, False)
                ' top becomes the branch's required weekly hours, added up over every course for
                ' the branch's level.
                top = 0
                For i = 0 To ScheduleData.Plan.CourseCount - 1
                    ' The branch's weekly hours are summed over all groups. The level is shifted
                    ' so that Version maps to entry 0; for example, level 10 with Version 9
                    ' reads entry 1.
                    top = top + ScheduleData.Courses(i).Starts(ScheduleData.Branches(k).Kind - ScheduleData.Plan.Version)
                Next
                se = 0
                For i = 0 To ScheduleData.Week.Count - 1
                    If ScheduleData.Branches(k).Active(i) = True Then
                        se = se + 1
                    End If
                Next
                ' The closure stands only while the open slots still cover top. For example, 30
                ' required hours with 30 open slots before the click drop to 29 and are restored.
                If se < top Then
                    ScheduleData.Branches(k).Active(index) = True
                    UpdateBranchField(ScheduleData.Branches(k).Title, index, True)
                    SlotButtons(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
                    MsgBox("Bu şube için daha fazla saat kapatılamaz!")
                Else
                    ''ikili ders alanı daralıyor
                    If CountDoubleHours(k) > CountAdjacentSlots(k) Then
                        ' Undone when the branch's double hours need more adjacent open slots than
                        ' remain after the closure.
                        ScheduleData.Branches(k).Active(index) = True
                        UpdateBranchField(ScheduleData.Branches(k).Title, index, True)
                        SlotButtons(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
                        MsgBox("Bu şube için ikili ders öbek alanını daralttınız...")
                    End If
                End If

            Else
                ' Reopening needs no check, because it can only raise both counts.
                ScheduleData.Branches(k).Active(index) = True
                UpdateBranchField(ScheduleData.Branches(k).Title, index, True)
                SlotButtons(index + 1).BackColor = System.Drawing.ColorTranslator.FromOle(QBColor(14))
            End If

        End If
    End Sub

End Class
