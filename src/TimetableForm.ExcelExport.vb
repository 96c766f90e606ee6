' Builds an Excel workbook from the current timetable through Excel automation, saves it and then
' passes the saved file to the upload routines. ExportToExcel is the only entry point. It shows
' the save dialog, checks the network, starts Excel and builds one landscape sheet for each
' checked branch and each checked teacher, taken from the export form's list boxes. It can also
' add a branch overview and a teacher overview that place every column side by side. Every layout
' is sized by ScheduleData.Plan.MaxLoad and reads per-slot arrays indexed as day * 10 + hour.
Imports Microsoft.Office.Interop

Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing happens unless the user confirms the save dialog. After that the steps run in a
    ''' fixed order: network check, individual sheets, optional overviews, save, Excel teardown,
    ''' uploads, confirmation message. Each new sheet is inserted before sheet 1, so sheets built
    ''' later end up further to the front. The final order is teacher overview, branch overview,
    ''' teacher sheets, branch sheets, then the sheets Excel created with the blank workbook.
    ''' </summary>
    Public Sub ExportToExcel()
        ' The filter offers only .xlsx. The same SaveDialog.FileName is used for SaveAs and for
        ' the upload at the end.
        SaveDialog.Filter = "Excel Document (*.xlsx)|*.xlsx"
        Dim excelSheet As Excel.Worksheet = Nothing
        If SaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' This check runs before Excel is started. When the network is unavailable, the user
            ' gets a message asking them to check the internet connection, and no workbook or
            ' Excel process is created.
            If My.Computer.Network.IsAvailable = False Then
                MsgBox("Bir sorun oluştu. Internet bağlantınızı kontrol ediniz.")
                Exit Sub
            End If
            Dim VTFilePath As String
            VTFilePath = SaveDialog.FileName
            ' Plan.Teacher on the shared Plan object is overwritten with the chosen file name
            ' without its folder, so a path ending in plan.xlsx stores plan.xlsx. That stored
            ' value is the second argument later given to UploadExcelFile, and it stays on Plan
            ' after the export.
            ScheduleData.Plan.Teacher = System.IO.Path.GetFileName(SaveDialog.FileName)
            Dim i As Int16

            ' i is the number of lesson rows per day, and every row count, row height and loop
            ' bound below derives from it. With i = 8, an individual sheet uses rows 7 to 14 for
            ' hours, and an overview uses 5 × 8 = 40 rows starting at row 3.
            i = ScheduleData.Plan.MaxLoad
            ' Passing Missing.Value to Workbooks.Add supplies no template, so Excel creates its
            ' default blank workbook. That workbook already contains the sheet(s) that the
            ' inserted sheets are placed in front of.
            Dim misValue As Object = System.Reflection.Missing.Value
            ' A new Excel instance is started through COM. There is no Try block, so if any step
            ' below throws, the Close, Quit and KillExcel calls at the end are not reached.
            Dim excelApp As New Microsoft.Office.Interop.Excel.Application()
            Dim excelBook As Microsoft.Office.Interop.Excel.Workbook = excelApp.Workbooks.Add(misValue)
            Dim j, k As Integer
            Dim d, saat, sutun As Int16
            Dim xUsedRange As Excel.Range
            Dim xrng As Excel.Range
            With excelBook.Worksheets
                ' Branches are visited from the last list index down to 0, and unchecked ones are
                ' skipped. Because each sheet goes before sheet 1, index 0 is inserted last and
                ' ends first, so branch sheets appear in ascending index order. The list box index
                ' d is used directly as the index into ScheduleData.Branches, so both must keep
                ' the same order.
                For d = My.Forms.form_export.BranchListBox.Items.Count - 1 To 0 Step -1 'sınıfların programı
                    If My.Forms.form_export.BranchListBox.GetItemChecked(d) = False Then Continue For
                    Dim sayfaAdi As String
                    Dim j1, kw As Int16
                    With excelBook.Worksheets
                        ' Passing .Item(1) as the Before argument inserts the new sheet at the
                        ' very front of the workbook.
                        Dim yeniSayfa As Object = CType(.Add(.Item(1), Type.Missing, Type.Missing, Type.Missing), Excel.Worksheet)
                        ' Excel rejects a sheet name that is already used in the workbook, so two
                        ' branches yielding the same name make this assignment throw. The same
                        ' string is used right after to look the sheet up again.
                        sayfaAdi = StripPathWildcards(ScheduleData.Branches(d).Title)
                        yeniSayfa.Name = sayfaAdi
                    End With
                    ' The sheet is looked up again by name to get a typed Worksheet, because
                    ' yeniSayfa is held as Object.
                    excelSheet = CType(excelBook.Sheets(sayfaAdi), Excel.Worksheet)
                    excelSheet.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
                    For j = 0 To SlotList.Columns.Count - 1
                    Next

                    ' Rows 1 to 5 form the letterhead: fixed texts, then a line joining Subtitle,
                    ' Footer, Header and Title, the branch title in row 4, and Plan.Notes before a
                    ' fixed sentence in row 5. Rows 2 to 5 are merged from B to G further down, so
                    ' these texts span the whole table width.
                    excelSheet.Cells(1, 4) = "T.C."
                    excelSheet.Cells(2, 2) = "MİLLİ EĞİTİM BAKANLIĞI"
                    excelSheet.Cells(3, 2) = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
                    excelSheet.Cells(4, 2) = " " & ScheduleData.Branches(d).Title
                    excelSheet.Cells(5, 2) = ScheduleData.Plan.Notes & " Egitim-Ögretim yılında uygulanacak olan programda haftalık ders çizelgeniz aşağıya çıkarılmıstır."

                    ' Font sizes are set on column B of each header row. Since rows 2 to 5 are
                    ' merged B to G later, the size of the B cell governs the whole merged line.
                    xUsedRange = excelSheet.Range("b1")
                    xUsedRange.Font.Size = 14
                    xUsedRange = excelSheet.Range("b2")
                    xUsedRange.Font.Size = 16
                    xUsedRange = excelSheet.Range("b3")
                    xUsedRange.Font.Size = 20
                    xUsedRange = excelSheet.Range("b4")
                    xUsedRange.Font.Bold = True
                    xUsedRange.Font.Size = 22
                    xUsedRange = excelSheet.Range("b5")
                    xUsedRange.Font.Size = 12

                    'Yazdırma---------------------------------
                    excelSheet.PageSetup.TopMargin = 0.5
                    ' All four print margins receive the same value. Orientation was already set
                    ' to landscape when the sheet was created.
                    excelSheet.PageSetup.BottomMargin = 0.5
                    excelSheet.PageSetup.LeftMargin = 0.5
                    excelSheet.PageSetup.RightMargin = 0.5

                    ' The top three rows are centred. The addressee row and the notes row are left
                    ' aligned so longer text starts at the table's left edge.
                    xUsedRange = excelSheet.Range("b1", "g3")
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    xUsedRange = excelSheet.Range("b4", "g4")
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    xUsedRange = excelSheet.Range("b5", "g5")
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    ' Columns A and H are narrow gutters of width 4. B holds the hour labels at
                    ' 12, and C to G each hold one weekday at 24.
                    excelSheet.Range("a1").ColumnWidth = 4
                    excelSheet.Range("b1").ColumnWidth = 12
                    excelSheet.Range("c1").ColumnWidth = 24
                    excelSheet.Range("d1").ColumnWidth = 24
                    excelSheet.Range("e1").ColumnWidth = 24
                    excelSheet.Range("f1").ColumnWidth = 24
                    excelSheet.Range("g1").ColumnWidth = 24
                    excelSheet.Range("h1").ColumnWidth = 4
                    ' Rows 1 to 6 get a fixed height of 32 for the letterhead and the day header
                    ' row.
                    excelSheet.Range("a1").RowHeight = 32
                    excelSheet.Range("a2").RowHeight = 32
                    excelSheet.Range("a3").RowHeight = 32
                    excelSheet.Range("a4").RowHeight = 32
                    excelSheet.Range("a5").RowHeight = 32
                    excelSheet.Range("a6").RowHeight = 32
                    ' The hour rows share 350 points, so the table height stays the same whatever
                    ' the number of hours. For example, i = 8 gives 43.75 per row and i = 10 gives
                    ' 35. For i = 0 the loop does not run, so no division by zero occurs.
                    For j1 = 1 To i
                        excelSheet.Range("a" & 6 + j1).RowHeight = 350 / (i + 0)
                    Next

                    ' D1:E1 is merged to hold the text written into D1 above.
                    With excelSheet.Range("d1", "e1")
                        .Merge()
                    End With
                    With excelSheet.Range("b2", "g2")
                        .Merge()
                    End With
                    With excelSheet.Range("b3", "g3")
                        .Merge()
                    End With
                    With excelSheet.Range("b4", "g4")
                        .Merge()
                    End With
                    With excelSheet.Range("b5", "g5")
                        .Merge()
                    End With

                    ' Kenarlık ayarları-----
                    xUsedRange = excelSheet.UsedRange
                    ' These borders are addressed through UsedRange.Cells, which counts from the
                    ' used range's top-left corner, not from A1. The cells outlined therefore
                    ' depend on where the used range begins. The first loop covers row 6 across
                    ' six columns; the second covers i cells down the first column.
                    For kw = 1 To 6
                        xrng = xUsedRange.Cells(6, kw)
                        With xrng.Borders
                            .LineStyle = Excel.XlLineStyle.xlContinuous
                            .Weight = 2.0R
                        End With
                    Next
                    For kw = 1 To i
                        xrng = xUsedRange.Cells(5 + kw, 1)
                        With xrng.Borders
                            .LineStyle = Excel.XlLineStyle.xlContinuous
                            .Weight = 2.0R
                        End With
                    Next
                    ' For each hour and weekday, the slot index is sutun * 10 + saat, so each day
                    ' owns a block of ten entries. For example, Wednesday (sutun 2) third hour
                    ' (saat 2) reads index 22. Hour indices of 10 or more would reach the next
                    ' day's block, so MaxLoad has to stay at 10 or below for the days to remain
                    ' separate.
                    For saat = 0 To i - 1
                        For sutun = 0 To 4
                            xrng = xUsedRange.Cells(saat + 7, 2 + sutun)
                            With xrng.Borders
                                .LineStyle = Excel.XlLineStyle.xlContinuous
                                .Weight = 2.0R
                            End With
                            ' A slot with Marks True shows Names above Labels, separated by a line
                            ' break, in column 3 + sutun (C for Monday through G for Friday). An
                            ' unmarked slot gets a single space. Marks, Names and Labels need
                            ' entries up to index 40 + i - 1.
                            If ScheduleData.Branches(d).Marks(sutun * 10 + saat) = True Then
                                excelSheet.Cells(saat + 7, 3 + sutun) = ScheduleData.Branches(d).Names(sutun * 10 + saat) & vbNewLine & ScheduleData.Branches(d).Labels(sutun * 10 + saat)
                            Else
                                excelSheet.Cells(saat + 7, 3 + sutun) = " "
                            End If
                        Next
                    Next

                    ' The whole grid, from the day header row down to the last hour row (6 + i),
                    ' is centred both ways.
                    xUsedRange = excelSheet.Range("b6", "g" & (6 + i))
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    ' Row 6 is the header row. B6 holds "ALNENOR" as the corner label, and C6 to
                    ' G6 hold the Monday to Friday names in Turkish. These match the columns 3 to
                    ' 7 used by the slot loop.
                    excelSheet.Cells(6, 2) = "ALNENOR"
                    excelSheet.Cells(6, 3) = "Pazartesi"
                    excelSheet.Cells(6, 4) = "Salı"
                    excelSheet.Cells(6, 5) = "Çarşamba"
                    excelSheet.Cells(6, 6) = "Perşembe"
                    excelSheet.Cells(6, 7) = "Cuma"

                    'Saat Aralığı-----------
                    For j = 0 To i - 1
                        ' Lines and AltLines must each hold at least i entries.
                        excelSheet.Cells(j + 7, 2) = (j + 1) & ". Saat" & vbNewLine & "(" & ScheduleData.Plan.Lines(j) & "-" & ScheduleData.Plan.AltLines(j) & ")"
                    Next

                    ' Header row text and hour label text are white and bold so they read against
                    ' the blue fill applied near the end of this block. The hour label range ends
                    ' at row 7 + i - 1, which is the last hour row.
                    xUsedRange = excelSheet.Range("b6", "g6")
                    xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                    xUsedRange.Font.Bold = True
                    xUsedRange.Font.Size = 16
                    xUsedRange = excelSheet.Range("b7", "b" & 7 + i - 1)
                    xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                    xUsedRange.Font.Bold = True
                    xUsedRange.Font.Size = 10

                    ' The signature block starts two rows below the last hour row. With MaxLoad 8,
                    ' the remark and Caption go in row 16, the role titles in row 17 and the
                    ' footer in row 18. The left pair in columns C to D is the branch's Remark
                    ' above a fixed title. Each text cell is merged with the next column.
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 2, 3) = ScheduleData.Branches(d).Remark
                    xUsedRange = excelSheet.Range("c" & 6 + ScheduleData.Plan.MaxLoad + 2)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    With excelSheet.Range("c" & 6 + ScheduleData.Plan.MaxLoad + 2, "d" & 6 + ScheduleData.Plan.MaxLoad + 2)
                        .Merge()
                    End With
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 3, 3) = "Müdür Yardımcısı"
                    xUsedRange = excelSheet.Range("c" & 6 + ScheduleData.Plan.MaxLoad + 3)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    With excelSheet.Range("c" & 6 + ScheduleData.Plan.MaxLoad + 3, "d" & 6 + ScheduleData.Plan.MaxLoad + 3)
                        .Merge()
                    End With

                    ' The right-hand pair in columns F to G is Plan.Caption above a fixed title.
                    ' It uses the same row arithmetic as the left pair, so both stay on one line.
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 2, 6) = ScheduleData.Plan.Caption
                    xUsedRange = excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 2)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    With excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 2, "g" & 6 + ScheduleData.Plan.MaxLoad + 2)
                        .Merge()
                    End With
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 3, 6) = "Okul Müdürü"
                    xUsedRange = excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 3)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    With excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 3, "g" & 6 + ScheduleData.Plan.MaxLoad + 3)
                        .Merge()
                    End With

                    ' A fixed footer text goes in column B, one row below the role titles, left
                    ' aligned.
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 4, 2) = "Bridarix Schedule Maker"
                    xUsedRange = excelSheet.Range("b" & 6 + ScheduleData.Plan.MaxLoad + 4)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    'En sağa alınan tarih yazısı -----------------------
                    excelSheet.Cells(1, 7) = Now.ToString
                    ' G1 holds the export moment from Now.ToString, right aligned. Its format
                    ' follows the current culture settings.
                    xUsedRange = excelSheet.Range("g1")
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlRight
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    ' Blue fill covers the hour label column from B6 to B(6 + i) and the header
                    ' row B6:G6. These are the same cells that were given white bold text.
                    xUsedRange = excelSheet.Range("B6", "b" & 7 + i - 1)
                    xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                    xUsedRange = excelSheet.Range("B6", "G6")
                    xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)

                    ' SlotList is copied into the sheet starting at A2: item j goes to row j + 2,
                    ' sub-item k goes to column k + 1, and column A is bold. This runs last for
                    ' the sheet, so wherever it overlaps the letterhead or the table, its text
                    ' replaces what was written before. Every item needs a sub-item for each
                    ' column.
                    For j = 0 To SlotList.Items.Count - 1
                        For k = 0 To SlotList.Columns.Count - 1
                            excelSheet.Cells(j + 2, k + 1) = SlotList.Items(j).SubItems(k).Text
                            excelSheet.Cells.Worksheet.Cells(j + 2, 1).Font.Bold = True
                        Next
                    Next
                Next

                ' Teacher sheets are built in the same descending order, and d indexes
                ' ScheduleData.Teachers. They are inserted before the branch sheets already
                ' present, so the workbook shows teachers in ascending order followed by branches.
                For d = My.Forms.form_export.TeacherListBox.Items.Count - 1 To 0 Step -1 'öğretmenlerin programı
                    If My.Forms.form_export.TeacherListBox.GetItemChecked(d) = False Then Continue For
                    Dim j1, kw As Int16
                    With excelBook.Worksheets
                        Dim yeniSayfa As Object = CType(.Add(.Item(1), Type.Missing, Type.Missing, Type.Missing), Excel.Worksheet)
                        ' The teacher's Subject is used as the sheet name as it stands, without
                        ' passing through StripPathWildcards as branch titles do. Excel refuses
                        ' names that repeat an existing sheet, exceed 31 characters or contain
                        ' characters such as / \ ? * [ ] :, and in those cases this assignment
                        ' throws.
                        yeniSayfa.Name = ScheduleData.Teachers(d).Subject
                    End With
                    excelSheet = CType(excelBook.Sheets(ScheduleData.Teachers(d).Subject), Excel.Worksheet)
                    excelSheet.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape
                    For j = 0 To SlotList.Columns.Count - 1
                    Next

                    excelSheet.Cells(1, 4) = "T.C."
                    excelSheet.Cells(2, 2) = "MİLLİ EĞİTİM BAKANLIĞI"
                    excelSheet.Cells(3, 2) = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
                    ' Row 4 addresses the teacher, with a fixed prefix placed before the Subject
                    ' text.
                    excelSheet.Cells(4, 2) = "Sayın. " & ScheduleData.Teachers(d).Subject
                    excelSheet.Cells(5, 2) = ScheduleData.Plan.Notes & " Egitim-Ögretim yılında uygulanacak olan programda haftalık ders çizelgeniz aşağıya çıkarılmıstır."

                    xUsedRange = excelSheet.Range("b1")
                    xUsedRange.Font.Size = 14
                    xUsedRange = excelSheet.Range("b2")
                    xUsedRange.Font.Size = 16
                    xUsedRange = excelSheet.Range("b3")
                    xUsedRange.Font.Size = 20
                    xUsedRange = excelSheet.Range("b4")
                    xUsedRange.Font.Bold = True
                    xUsedRange.Font.Size = 22
                    xUsedRange = excelSheet.Range("b5")
                    xUsedRange.Font.Size = 12

                    'Yazdırma---------------------------------
                    excelSheet.PageSetup.TopMargin = 0.5
                    excelSheet.PageSetup.BottomMargin = 0.5
                    excelSheet.PageSetup.LeftMargin = 0.5
                    excelSheet.PageSetup.RightMargin = 0.5

                    xUsedRange = excelSheet.Range("b1", "g3")
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    xUsedRange = excelSheet.Range("b4", "g4")
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    xUsedRange = excelSheet.Range("b5", "g5")
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    excelSheet.Range("a1").ColumnWidth = 4
                    excelSheet.Range("b1").ColumnWidth = 12
                    excelSheet.Range("c1").ColumnWidth = 24
                    excelSheet.Range("d1").ColumnWidth = 24
                    excelSheet.Range("e1").ColumnWidth = 24
                    excelSheet.Range("f1").ColumnWidth = 24
                    excelSheet.Range("g1").ColumnWidth = 24
                    excelSheet.Range("h1").ColumnWidth = 4
                    excelSheet.Range("a1").RowHeight = 32
                    excelSheet.Range("a2").RowHeight = 32
                    excelSheet.Range("a3").RowHeight = 32
                    excelSheet.Range("a4").RowHeight = 32
                    excelSheet.Range("a5").RowHeight = 32
                    excelSheet.Range("a6").RowHeight = 32
                    ' The hour rows split the same 350-point height as on branch sheets.
                    For j1 = 1 To i
                        excelSheet.Range("a" & 6 + j1).RowHeight = 350 / (i + 0)
                    Next

                    With excelSheet.Range("d1", "e1")
                        .Merge()
                    End With
                    With excelSheet.Range("b2", "g2")
                        .Merge()
                    End With
                    With excelSheet.Range("b3", "g3")
                        .Merge()
                    End With
                    With excelSheet.Range("b4", "g4")
                        .Merge()
                    End With
                    With excelSheet.Range("b5", "g5")
                        .Merge()
                    End With

                    ' Kenarlık ayarları-----
                    xUsedRange = excelSheet.UsedRange
                    For kw = 1 To 6
                        xrng = xUsedRange.Cells(6, kw)
                        With xrng.Borders
                            .LineStyle = Excel.XlLineStyle.xlContinuous
                            .Weight = 2.0R
                        End With
                    Next
                    For kw = 1 To i
                        xrng = xUsedRange.Cells(5 + kw, 1)
                        With xrng.Borders
                            .LineStyle = Excel.XlLineStyle.xlContinuous
                            .Weight = 2.0R
                        End With
                    Next
                    For saat = 0 To i - 1
                        For sutun = 0 To 4
                            xrng = xUsedRange.Cells(saat + 7, 2 + sutun)
                            With xrng.Borders
                                .LineStyle = Excel.XlLineStyle.xlContinuous
                                .Weight = 2.0R
                            End With
                            ' Teacher cells reverse the order used on branch sheets, putting
                            ' Labels above Names. They use the same day * 10 + hour index and the
                            ' same single space for free slots.
                            If ScheduleData.Teachers(d).Marks(sutun * 10 + saat) = True Then
                                excelSheet.Cells(saat + 7, 3 + sutun) = ScheduleData.Teachers(d).Labels(sutun * 10 + saat) & vbNewLine & ScheduleData.Teachers(d).Names(sutun * 10 + saat)
                            Else
                                excelSheet.Cells(saat + 7, 3 + sutun) = " "
                            End If
                        Next
                    Next

                    xUsedRange = excelSheet.Range("b6", "g" & (6 + i))
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    excelSheet.Cells(6, 2) = "ALNENOR"
                    excelSheet.Cells(6, 3) = "Pazartesi"
                    excelSheet.Cells(6, 4) = "Salı"
                    excelSheet.Cells(6, 5) = "Çarşamba"
                    excelSheet.Cells(6, 6) = "Perşembe"
                    excelSheet.Cells(6, 7) = "Cuma"

                    'Saat Aralığı-----------
                    For j = 0 To i - 1
                        excelSheet.Cells(j + 7, 2) = (j + 1) & ". Saat" & vbNewLine & "(" & ScheduleData.Plan.Lines(j) & "-" & ScheduleData.Plan.AltLines(j) & ")"
                    Next

                    xUsedRange = excelSheet.Range("b6", "g6")
                    xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                    xUsedRange.Font.Bold = True
                    xUsedRange.Font.Size = 16
                    xUsedRange = excelSheet.Range("b7", "b" & 7 + i - 1)
                    xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                    xUsedRange.Font.Bold = True
                    xUsedRange.Font.Size = 10

                    ' Teacher sheets carry only the right-hand signature pair in F to G, using
                    ' Plan.Caption above a fixed title. Nothing is written for a remark or a
                    ' left-hand pair.
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 2, 6) = ScheduleData.Plan.Caption
                    xUsedRange = excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 2)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    With excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 2, "g" & 6 + ScheduleData.Plan.MaxLoad + 2)
                        .Merge()
                    End With
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 3, 6) = "Okul Müdürü"
                    xUsedRange = excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 3)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    With excelSheet.Range("f" & 6 + ScheduleData.Plan.MaxLoad + 3, "g" & 6 + ScheduleData.Plan.MaxLoad + 3)
                        .Merge()
                    End With

                    ' The footer row keeps the same offset as on branch sheets, so it sits one row
                    ' below the role title.
                    excelSheet.Cells(6 + ScheduleData.Plan.MaxLoad + 4, 2) = "Bridarix Schedule Maker"
                    xUsedRange = excelSheet.Range("b" & 6 + ScheduleData.Plan.MaxLoad + 4)
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    'En sağa alınan tarih yazısı -----------------------
                    excelSheet.Cells(1, 7) = Now.ToString
                    xUsedRange = excelSheet.Range("g1")
                    xUsedRange.Font.Size = 16
                    xUsedRange.HorizontalAlignment = Excel.Constants.xlRight
                    xUsedRange.VerticalAlignment = Excel.Constants.xlCenter

                    xUsedRange = excelSheet.Range("B6", "b" & 7 + i - 1)
                    xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                    xUsedRange = excelSheet.Range("B6", "G6")
                    xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)

                    ' The same SlotList copy as on branch sheets runs last here, overwriting any
                    ' cells it reaches.
                    For j = 0 To SlotList.Items.Count - 1
                        For k = 0 To SlotList.Columns.Count - 1
                            excelSheet.Cells(j + 2, k + 1) = SlotList.Items(j).SubItems(k).Text
                            excelSheet.Cells.Worksheet.Cells(j + 2, 1).Font.Bold = True
                        Next
                    Next
                Next

            End With

            ' The branch overview is built only when its checkbox is set. It does not depend on
            ' which branches are checked in the list box and always covers indices 0 to
            ' Plan.BranchCount - 1.
            If My.Forms.form_export.BranchGeneralProgramCheckBox.Checked = True Then
                Dim sayi, j1, gunNo As Int16
                Dim ix As Long
                ' Number of class columns on the overview. Branches must have at least this many
                ' entries.
                sayi = ScheduleData.Plan.BranchCount

                ' The overview sheet has a fixed name and is inserted in front of every sheet
                ' built so far. A second overview sheet with the same name could not exist in the
                ' same workbook.
                With excelBook.Worksheets
                    Dim yeniSayfa As Object = CType(.Add(.Item(1), Type.Missing, Type.Missing, Type.Missing), Excel.Worksheet)
                    yeniSayfa.Name = "Şubeler Genel Programı"
                End With
                excelSheet = CType(excelBook.Sheets("Şubeler Genel Programı"), Excel.Worksheet)
                excelSheet.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape

                For j = 0 To SlotList.Columns.Count - 1
                Next

                ' B2 holds the plan title line, rotated 90 degrees and later merged down to B(5i +
                ' 2), so it runs vertically along the left edge. It is white on the blue fill
                ' added later.
                excelSheet.Cells(2, 2) = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
                xUsedRange = excelSheet.Range("B2")
                xUsedRange.Rows.Orientation = 90
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                ' With Zoom set to False, Excel scales the printout by the FitToPagesWide and
                ' FitToPagesTall settings instead of a percentage.
                excelSheet.PageSetup.Zoom = False

                ' Each weekday name goes in the first row of its block, 3 + day * i. With i = 8,
                ' Monday is row 3, Tuesday 11, Wednesday 19, Thursday 27 and Friday 35. Each label
                ' is merged over its block further down.
                excelSheet.Cells(3 + 0 * i, 3) = "Pazartesi"
                xUsedRange = excelSheet.Range("C" & (0 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                excelSheet.Cells(3 + 1 * i, 3) = "Salı"
                xUsedRange = excelSheet.Range("C" & (1 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                ' The row 2 header cells, from C to the last class column, get white text so the
                ' class titles read against the blue fill.
                xUsedRange = excelSheet.Range("c2", harferibul(sayi + 4) & 2)
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)

                excelSheet.Cells(3 + 2 * i, 3) = "Çarşamba"
                xUsedRange = excelSheet.Range("C" & (2 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                excelSheet.Cells(3 + 3 * i, 3) = "Perşembe"
                xUsedRange = excelSheet.Range("C" & (3 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                excelSheet.Cells(3 + 4 * i, 3) = "Cuma"
                xUsedRange = excelSheet.Range("C" & (4 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                ' The font ranges are fixed at rows 1 to 52. They cover all day and hour labels
                ' only while 5i + 2 is at most 52, which means i is at most 10.
                xUsedRange = excelSheet.Range("B2")
                xUsedRange.Font.Size = 18
                xUsedRange = excelSheet.Range("c1", "c52")
                xUsedRange.Font.Size = 16
                xUsedRange = excelSheet.Range("d1", "d52")
                xUsedRange.Font.Size = 8

                'Yazdırma---------------------------------
                excelSheet.PageSetup.TopMargin = 0.5
                excelSheet.PageSetup.BottomMargin = 0.5
                excelSheet.PageSetup.LeftMargin = 0.5
                excelSheet.PageSetup.RightMargin = 0.5

                ' At this point xUsedRange is D1:D52, and Range.Cells counts from its top-left
                ' cell. Cells(1, 0) is therefore column C (day labels, width 5) and Cells(1, 1) is
                ' column D (hour labels, width 16). In the next loop, Cells(1, 1 + j1) is column E
                ' onward.
                xrng = xUsedRange.Cells(1, 0)
                xrng.ColumnWidth = 5
                xrng = xUsedRange.Cells(1, 1)
                xrng.ColumnWidth = 16

                ' The class columns share 139 width units, so 10 branches give 13.9 each. With a
                ' BranchCount of 0 the loop does not run, so the division is never evaluated.
                For j1 = 1 To sayi
                    xrng = xUsedRange.Cells(1, 1 + j1)
                    xrng.ColumnWidth = 139 / ScheduleData.Plan.BranchCount
                Next
                ' Rows 1 to 5i + 2 split 690 points into 5i + 1 parts. For example, i = 8 gives
                ' 690 / 41, about 16.8 each. Row 2 is then raised to 22.5 for the header line.
                For j1 = 1 To 5 * i + 2
                    xrng = xUsedRange.Cells(j1, 1)
                    excelSheet.Range("a" & j1).RowHeight = 690 / (i * 5 + 1)
                Next

                xrng = xUsedRange.Cells(2, 3)
                excelSheet.Range("c2").RowHeight = 22.5

                For j1 = 1 To 5 * i + 1
                    For sutun = 1 To sayi
                        xrng = xUsedRange.Cells(j1, sutun)
                        xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                        xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    Next
                Next

                'Kutu Çizme--------------------
                xUsedRange = excelSheet.Range("B2", harferibul(sayi + 4) & i * 5 + 2)
                ' The box spans B2 to column sayi + 4 (column 14 for 10 classes) and down to row
                ' 5i + 2. It gets a medium outline and continuous borders on every inner cell.
                xUsedRange.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With xUsedRange.Borders
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = 2.0R
                End With

                ' Merging the title column over all 5i + 1 rows keeps the rotated plan title as
                ' one cell along the box.
                With excelSheet.Range("B2", "B" & 5 * i + 2)
                    .Merge()
                End With
                For j1 = 0 To 4
                    ' Each day label is merged over its block, from row 3 + j1 * i to (j1 + 1) * i
                    ' + 2, which is exactly i rows. For example, with i = 8 Tuesday covers rows 11
                    ' to 18.
                    With excelSheet.Range("c" & 3 + j1 * i, "c" & (j1 + 1) * i + 2)
                        .Merge()
                    End With
                Next
                ' The C2:D2 merge takes the "ALNENOR" corner label written further down.
                With excelSheet.Range("C2", "D2")
                    .Merge()
                End With

                'Saat Aralığı-----------
                For j1 = 0 To 4
                    For sutun = 0 To i - 1
                        ' The hour labels repeat for every day block in column D. Lines
                        ' and AltLines need at least i entries.
                        excelSheet.Cells(j1 * i + sutun + 3, 4) = (sutun + 1) & ". Saat--(" & ScheduleData.Plan.Lines(sutun) & "-" & ScheduleData.Plan.AltLines(sutun) & ")"
                    Next
                Next

                ' Row 2, starting at column E, receives one header per branch, taken from
                ' Branches(j1).Title. This requires at least sayi entries.
                For j1 = 0 To sayi - 1
                    excelSheet.Cells(2, 5 + j1) = ScheduleData.Branches(j1).Title
                Next

                ' Each cell sits at row 3 + gunNo * i + j1 and column 5 + sutun and reads slot
                ' gunNo * 10 + j1. For example, with i = 8, Tuesday's third hour for the third
                ' branch goes to row 13, column G, index 12. A marked slot shows Codes and Texts
                ' joined by a dash; a free one shows a dash.
                For gunNo = 0 To 4
                    For j1 = 0 To i - 1
                        For sutun = 0 To ScheduleData.Plan.BranchCount - 1
                            If ScheduleData.Branches(sutun).Marks(gunNo * 10 + j1) = True Then
                                excelSheet.Cells(3 + gunNo * i + j1, 5 + sutun) = ScheduleData.Branches(sutun).Codes(gunNo * 10 + j1) & "-" & ScheduleData.Branches(sutun).Texts(gunNo * 10 + j1)
                            Else
                                excelSheet.Cells(3 + gunNo * i + j1, 5 + sutun) = "-"
                            End If
                        Next
                    Next
                Next

                xUsedRange = excelSheet.UsedRange

                ' The corner label goes into C2 after C2:D2 has been merged, so it fills the
                ' merged cell.
                excelSheet.Cells(2, 3) = "ALNENOR"

                xUsedRange = excelSheet.Range("A1", "A" & i * 5 + 3)
                xUsedRange = excelSheet.Range("A1", harferibul(sayi + 5) & "1")
                xUsedRange = excelSheet.Range("A" & i * 5 + 3, harferibul(sayi + 5) & i * 5 + 3)
                xUsedRange = excelSheet.Range(harferibul(sayi + 5) & "1", harferibul(sayi + 5) & i * 5 + 3)
                xUsedRange = excelSheet.Range("A1")
                ' Column A and the column one past the last class column (sayi + 5) become width-3
                ' gutters. Row 1 and row 5i + 3 become 15 points tall, framing the box on all four
                ' sides.
                xUsedRange.ColumnWidth = 3
                xUsedRange = excelSheet.Range(harferibul(sayi + 5) & "1")
                xUsedRange.ColumnWidth = 3
                xUsedRange = excelSheet.Range("A1")
                xUsedRange.RowHeight = 15
                xUsedRange = excelSheet.Range(harferibul(sayi + 5) & i * 5 + 3)
                xUsedRange.RowHeight = 15

                'Excel Çıktısı Oluşturma---------------------------------
                xUsedRange = excelSheet.Range("B2", "B" & i * 5 + 2)
                ' Blue fill covers the title column B, the day column C and the header row from D2
                ' to the last class column. The shorter B range repeats part of the first one.
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                xUsedRange = excelSheet.Range("B2", "B" & i * 5 + 1)
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                xUsedRange = excelSheet.Range("C2", "C" & i * 5 + 1)
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                xUsedRange = excelSheet.Range("D2", harferibul(sayi + 4) & 2)
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)

                ' SlotList is copied from A2 again, overwriting any overview cells it reaches,
                ' including the rotated title in B2 if SlotList has at least two columns.
                For j = 0 To SlotList.Items.Count - 1
                    For k = 0 To SlotList.Columns.Count - 1
                        excelSheet.Cells(j + 2, k + 1) = SlotList.Items(j).SubItems(k).Text
                        excelSheet.Cells.Worksheet.Cells(j + 2, 1).Font.Bold = True
                    Next
                Next

                ' The signature rows are MaxLoad * 5 + 4 and + 5, which leaves one blank row after
                ' the box ends at 5i + 2. With MaxLoad 8 these are rows 44 and 45. The left pair
                ' is merged D to E, with an empty text above a fixed title.
                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 4, 4) = ""
                xUsedRange = excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 4)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 4, "e" & ScheduleData.Plan.MaxLoad * 5 + 4)
                    .Merge()
                End With
                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 5, 4) = "Müdür Yardımcısı"
                xUsedRange = excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 5)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 5, "e" & ScheduleData.Plan.MaxLoad * 5 + 5)
                    .Merge()
                End With

                ' The right-hand column is 4 + BranchCount / 4 * 3. In VB, / is floating-point
                ' division, so 12 branches give column 13 but 10 branches give 11.5.
                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 4, 4 + ScheduleData.Plan.BranchCount / 4 * 3) = ScheduleData.Plan.Caption
                xUsedRange = excelSheet.Range(harferibul(4 + ScheduleData.Plan.BranchCount / 4 * 3) & ScheduleData.Plan.MaxLoad * 5 + 4)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range(harferibul(4 + ScheduleData.Plan.BranchCount / 4 * 3) & ScheduleData.Plan.MaxLoad * 5 + 4, harferibul(4 + ScheduleData.Plan.BranchCount / 4 * 3) & ScheduleData.Plan.MaxLoad * 5 + 4)
                    .Merge()
                End With

                ' Assigning to Long rounds half values to the nearest even number, so 11.5 becomes
                ' 12 and 14.5 becomes 14. Int(ix) then leaves that whole number unchanged.
                ix = 4 + ScheduleData.Plan.BranchCount / 4 * 3
                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 5, Int(ix)) = "Okul Müdürü"
                xUsedRange = excelSheet.Range(harferibul(4 + ScheduleData.Plan.BranchCount / 4 * 3) & ScheduleData.Plan.MaxLoad * 5 + 5)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range(harferibul(4 + ScheduleData.Plan.BranchCount / 4 * 3) & ScheduleData.Plan.MaxLoad * 5 + 5, harferibul(4 + ScheduleData.Plan.BranchCount / 4 * 3) & ScheduleData.Plan.MaxLoad * 5 + 5)
                    .Merge()
                End With

                'En sağa alınan tarih yazısı -----------------------
                excelSheet.Cells(1, ScheduleData.Plan.BranchCount + 3) = Now.ToString
                ' The date sits in row 1 over columns BranchCount + 3 and + 4, which are the last
                ' two class columns (columns 13 to 14 for 10 branches). The two cells are merged
                ' and left aligned.
                xUsedRange = excelSheet.Range(harferibul(ScheduleData.Plan.BranchCount + 3) & 1, harferibul(ScheduleData.Plan.BranchCount + 4) & 1)
                xUsedRange.Font.Size = 12
                xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range(harferibul(ScheduleData.Plan.BranchCount + 3) & 1, harferibul(ScheduleData.Plan.BranchCount + 4) & 1)
                    .Merge()
                End With

                ' Wrapping is enabled from A1 to the last class column down to row MaxLoad * 5 +
                ' 2. This lets longer Codes-Texts entries break inside the narrow class columns
                ' instead of running into the next cell.
                xUsedRange = excelSheet.Range("A1", harferibul(4 + ScheduleData.Plan.BranchCount) & ScheduleData.Plan.MaxLoad * 5 + 2)
                xUsedRange.WrapText = True  '<--- EN ÖNEMLİSİ
            End If

            ' The teacher overview uses the same grid with TeacherCount columns. Headers come from
            ' Teachers(j1).Teacher, and each cell reads Labels then Codes, so Teachers needs at
            ' least TeacherCount entries.
            If My.Forms.form_export.TeacherGeneralProgramCheckBox.Checked = True Then
                Dim sayi, j1, gunNo As Int16
                Dim ix As Long
                ' Number of teacher columns on the overview. Teachers must have at least this
                ' many entries.
                sayi = ScheduleData.Plan.TeacherCount

                With excelBook.Worksheets
                    Dim yeniSayfa As Object = CType(.Add(.Item(1), Type.Missing, Type.Missing, Type.Missing), Excel.Worksheet)
                    yeniSayfa.Name = "Öğretmenler Genel Programı"
                End With
                excelSheet = CType(excelBook.Sheets("Öğretmenler Genel Programı"), Excel.Worksheet)
                excelSheet.PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape

                For j = 0 To SlotList.Columns.Count - 1
                Next

                excelSheet.Cells(2, 2) = ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"
                xUsedRange = excelSheet.Range("B2")
                xUsedRange.Rows.Orientation = 90
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                excelSheet.PageSetup.Zoom = False

                excelSheet.Cells(3 + 0 * i, 3) = "Pazartesi"
                xUsedRange = excelSheet.Range("C" & (0 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                excelSheet.Cells(3 + 1 * i, 3) = "Salı"
                xUsedRange = excelSheet.Range("C" & (1 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                xUsedRange = excelSheet.Range("c2", harferibul(sayi + 4) & 2)
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)

                excelSheet.Cells(3 + 2 * i, 3) = "Çarşamba"
                xUsedRange = excelSheet.Range("C" & (2 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                excelSheet.Cells(3 + 3 * i, 3) = "Perşembe"
                xUsedRange = excelSheet.Range("C" & (3 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                excelSheet.Cells(3 + 4 * i, 3) = "Cuma"
                xUsedRange = excelSheet.Range("C" & (4 * i + 3))
                xUsedRange.Font.Color = ColorTranslator.ToOle(Color.White)
                xUsedRange.Rows.Orientation = 90

                'Yazı Büyüklüğü size 18 -----------
                xUsedRange = excelSheet.Range("B2")
                xUsedRange.Font.Size = 18
                'Yazı Büyüklüğü size 16 -----------
                xUsedRange = excelSheet.Range("c1", "c52")
                xUsedRange.Font.Size = 16
                'Yazı Büyüklüğü size 8 -----------
                xUsedRange = excelSheet.Range("d1", "d52")
                xUsedRange.Font.Size = 8

                'Yazdırma---------------------------------
                excelSheet.PageSetup.TopMargin = 0.5
                excelSheet.PageSetup.BottomMargin = 0.5
                excelSheet.PageSetup.LeftMargin = 0.5
                excelSheet.PageSetup.RightMargin = 0.5

                xrng = xUsedRange.Cells(1, 0)
                xrng.ColumnWidth = 5
                xrng = xUsedRange.Cells(1, 1)
                xrng.ColumnWidth = 16

                For j1 = 1 To sayi
                    xrng = xUsedRange.Cells(1, 1 + j1)
                    ' Teacher columns share 155 - Int(TeacherCount / 2) units, so the total
                    ' narrows by one unit for every two teachers. For example, 20 teachers give
                    ' (155 - 10) / 20 = 7.25 each.
                    xrng.ColumnWidth = (155 - Int(ScheduleData.Plan.TeacherCount / 2)) / ScheduleData.Plan.TeacherCount
                Next
                For j1 = 1 To 5 * i + 2
                    xrng = xUsedRange.Cells(j1, 1)
                    excelSheet.Range("a" & j1).RowHeight = 690 / (i * 5 + 1)
                Next

                xrng = xUsedRange.Cells(2, 3)
                excelSheet.Range("c2").RowHeight = 22.5

                For j1 = 1 To 5 * i + 1
                    For sutun = 1 To sayi
                        xrng = xUsedRange.Cells(j1, sutun)
                        xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                        xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                    Next
                Next

                'Kutu Çizme--------------------
                xUsedRange = excelSheet.Range("B2", harferibul(sayi + 4) & i * 5 + 2)
                xUsedRange.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With xUsedRange.Borders
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = 2.0R
                End With

                With excelSheet.Range("B2", "B" & 5 * i + 2)
                    .Merge()
                End With
                For j1 = 0 To 4
                    With excelSheet.Range("c" & 3 + j1 * i, "c" & (j1 + 1) * i + 2)
                        .Merge()
                    End With
                Next
                With excelSheet.Range("C2", "D2")
                    .Merge()
                End With

                'Saat Aralığı-----------
                For j1 = 0 To 4
                    For sutun = 0 To i - 1
                        excelSheet.Cells(j1 * i + sutun + 3, 4) = (sutun + 1) & ". Saat--(" & ScheduleData.Plan.Lines(sutun) & "-" & ScheduleData.Plan.AltLines(sutun) & ")"
                    Next
                Next

                For j1 = 0 To sayi - 1
                    ' Column headers use each teacher's Teacher field, not the Subject used for
                    ' the individual sheet names.
                    excelSheet.Cells(2, 5 + j1) = ScheduleData.Teachers(j1).Teacher
                Next

                ' The row, column and slot index arithmetic matches the branch overview. A marked
                ' cell shows Labels and Codes joined by a dash, and a free one shows a dash.
                For gunNo = 0 To 4
                    For j1 = 0 To i - 1
                        For sutun = 0 To ScheduleData.Plan.TeacherCount - 1
                            If ScheduleData.Teachers(sutun).Marks(gunNo * 10 + j1) = True Then
                                excelSheet.Cells(3 + gunNo * i + j1, 5 + sutun) = ScheduleData.Teachers(sutun).Labels(gunNo * 10 + j1) & "-" & ScheduleData.Teachers(sutun).Codes(gunNo * 10 + j1)
                            Else
                                excelSheet.Cells(3 + gunNo * i + j1, 5 + sutun) = "-"
                            End If
                        Next
                    Next
                Next

                xUsedRange = excelSheet.UsedRange

                excelSheet.Cells(2, 3) = "ALNENOR"

                xUsedRange = excelSheet.Range("A1", "A" & i * 5 + 3)
                xUsedRange = excelSheet.Range("A1", harferibul(sayi + 5) & "1")
                xUsedRange = excelSheet.Range("A" & i * 5 + 3, harferibul(sayi + 5) & i * 5 + 3)
                xUsedRange = excelSheet.Range(harferibul(sayi + 5) & "1", harferibul(sayi + 5) & i * 5 + 3)
                xUsedRange = excelSheet.Range("A1")
                xUsedRange.ColumnWidth = 3
                xUsedRange = excelSheet.Range(harferibul(sayi + 5) & "1")
                xUsedRange.ColumnWidth = 3
                xUsedRange = excelSheet.Range("A1")
                xUsedRange.RowHeight = 15
                xUsedRange = excelSheet.Range(harferibul(sayi + 5) & i * 5 + 3)
                xUsedRange.RowHeight = 15

                'Excel Çıktısı Oluşturma---------------------------------
                xUsedRange = excelSheet.Range("B2", "B" & i * 5 + 2)
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                xUsedRange = excelSheet.Range("B2", "B" & i * 5 + 1)
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                xUsedRange = excelSheet.Range("C2", "C" & i * 5 + 1)
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)
                xUsedRange = excelSheet.Range("D2", harferibul(sayi + 4) & 2)
                xUsedRange.Interior.Color = ColorTranslator.ToOle(Color.Blue)

                For j = 0 To SlotList.Items.Count - 1
                    For k = 0 To SlotList.Columns.Count - 1
                        excelSheet.Cells(j + 2, k + 1) = SlotList.Items(j).SubItems(k).Text
                        excelSheet.Cells.Worksheet.Cells(j + 2, 1).Font.Bold = True
                    Next
                Next

                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 4, 4) = ""
                xUsedRange = excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 4)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 4, "e" & ScheduleData.Plan.MaxLoad * 5 + 4)
                    .Merge()
                End With
                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 5, 4) = "Müdür Yardımcısı"
                xUsedRange = excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 5)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range("d" & ScheduleData.Plan.MaxLoad * 5 + 5, "e" & ScheduleData.Plan.MaxLoad * 5 + 5)
                    .Merge()
                End With

                ' The same rounding to Long applies here, and ix is then passed directly as the
                ' column. For example, 20 teachers give 4 + 15 = 19, while 10 teachers give 11.5,
                ' which rounds to 12.
                ix = 4 + ScheduleData.Plan.TeacherCount / 4 * 3
                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 4, ix) = ScheduleData.Plan.Caption
                xUsedRange = excelSheet.Range(harferibul(ix) & ScheduleData.Plan.MaxLoad * 5 + 4)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range(harferibul(ix) & ScheduleData.Plan.MaxLoad * 5 + 4, harferibul(ix) & ScheduleData.Plan.MaxLoad * 5 + 4)
                    .Merge()
                End With

                excelSheet.Cells(ScheduleData.Plan.MaxLoad * 5 + 5, Int(ix)) = "Okul Müdürü"
                xUsedRange = excelSheet.Range(harferibul(ix) & ScheduleData.Plan.MaxLoad * 5 + 5)
                xUsedRange.Font.Size = 16
                xUsedRange.HorizontalAlignment = Excel.Constants.xlCenter
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range(harferibul(ix) & ScheduleData.Plan.MaxLoad * 5 + 5, harferibul(ix) & ScheduleData.Plan.MaxLoad * 5 + 5)
                    .Merge()
                End With

                'En sağa alınan tarih yazısı -----------------------
                excelSheet.Cells(1, ScheduleData.Plan.TeacherCount + 3) = Now.ToString
                ' The date spans the last two teacher columns, TeacherCount + 3 to + 4, merged in
                ' row 1.
                xUsedRange = excelSheet.Range(harferibul(ScheduleData.Plan.TeacherCount + 3) & 1, harferibul(ScheduleData.Plan.TeacherCount + 4) & 1)
                xUsedRange.Font.Size = 12
                xUsedRange.HorizontalAlignment = Excel.Constants.xlLeft
                xUsedRange.VerticalAlignment = Excel.Constants.xlCenter
                With excelSheet.Range(harferibul(ScheduleData.Plan.TeacherCount + 3) & 1, harferibul(ScheduleData.Plan.TeacherCount + 4) & 1)
                    .Merge()
                End With

                ' Wrapping covers the teacher grid up to column TeacherCount + 4, so long
                ' Labels-Codes entries break within their narrow columns.
                xUsedRange = excelSheet.Range("A1", harferibul(4 + ScheduleData.Plan.TeacherCount) & ScheduleData.Plan.MaxLoad * 5 + 2)
                xUsedRange.WrapText = True  '<--- EN ÖNEMLİSİ
            End If

            ' The save goes through sheet 1, which every workbook has (Excel's default blank sheet
            ' or the last one inserted before it), so it also works when nothing was selected. The
            ' save writes the whole workbook to the chosen path.
            CType(excelBook.Sheets(1), Excel.Worksheet).SaveAs(SaveDialog.FileName)
            ' In teardown, the workbook is closed, Excel quits, and then the workbook, application
            ' and last-built sheet references are each passed to KillExcel. excelSheet is still
            ' Nothing when no sheet was built.
            excelBook.Close()
            excelApp.Quit()
            KillExcel(excelApp)
            KillExcel(excelBook)
            KillExcel(excelSheet)
            ' The uploads start only after Excel has saved and released the file. The first sends
            ' the saved path and the file name stored in Plan.Teacher; the second sends the
            ' schedule's own file path with Plan.Subject. The final message shows the saved path.
            UploadExcelFile(VTFilePath, ScheduleData.Plan.Teacher)
            UploadHkksFile(ScheduleData.FilePath, ScheduleData.Plan.Subject)
            MsgBox("Kaydedilen klasör : " & vbCrLf & SaveDialog.FileName, MsgBoxStyle.Information, "Excel'e Aktarıldı")
        End If
    End Sub
End Class
