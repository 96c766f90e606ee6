' Builds a landscape A4 timetable PDF with iTextSharp from the loaded ScheduleData, then passes
' the file on for upload and opens it for viewing. First it checks that data is loaded, that the
' network is available and that the user is not the restricted one. It then asks for a save path
' and fills one Document in this order: a class overview grid, a teacher overview grid on a new
' page, one weekly page for each checked teacher and one for each checked class in form_export's
' lists. All grids read the same per-slot arrays through one index, ten slots per group plus the
' zero-based period, and all take their row counts and heights from periodCount. The document is
' closed in a Finally block, and only after that are UploadPdfFile and UploadHkksFile called and
' the file opened.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Friend Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' If anything inside the Try throws, Finally closes the document and the exception leaves this
    ''' method. So the uploads, the confirmation message and the viewer launch after End Try run
    ''' only when every page was built.
    ''' </summary>
    Public Sub ExportSchedulesToPdf()
        If ScheduleData.IsLoaded Then

            ' spacer is a long run of blanks placed between the footer label and the timestamp on
            ' every footer paragraph, which pushes the time well to the right of the label.
            ' Changing its length changes that gap on every page.
            Dim spacer As String
            spacer = "                                                                                                                                                                                      "
            ' topMargin is used only by subtracting it from 520 in the row-height formula of the
            ' two overview grids.
            Dim topMargin As Short = 30
            ' periodCount drives most layout numbers below. The overview grids get 5 × periodCount
            ' body rows and the weekly pages get periodCount rows. The font sizes and fixed row
            ' heights are also derived from it.
            Dim periodCount As Short = ScheduleData.Plan.MaxLoad

            ' The network check comes before the save dialog, so with no connection the user only
            ' sees a message asking them to check the internet connection, and no file is created.
            If Not My.Computer.Network.IsAvailable Then
                MsgBox("Bir sorun oluştu. Internet bağlantınızı kontrol ediniz.")
                Exit Sub
            Else

                ' leftMargin and rightMargin feed only the column-width loops of the two overview
                ' grids, where every column receives the same value.
                Dim leftMargin As Byte = 200        ' Kenar boşluğu değeri
                Dim rightMargin As Byte = 200
                Dim lessonFontSize As Single = 6F
                Dim roomFontSize As Single = 6F
                If ScheduleData.Plan.BranchCount Then lessonFontSize = 48 / ScheduleData.Plan.BranchCount + 5
                If ScheduleData.Plan.TeacherCount Then roomFontSize = 48 / ScheduleData.Plan.TeacherCount + 5
                If lessonFontSize < 5 Then lessonFontSize = 5
                If roomFontSize < 5 Then roomFontSize = 5
                Select Case ScheduleData.Plan.BranchCount
                    Case 1
                        lessonFontSize = 8
                    Case 2
                        lessonFontSize = 8
                    Case 3
                    Case 4
                    Case 5
                    Case 6
                    Case 7
                    Case 8
                    Case 9
                    Case 10
                    Case 11
                    Case 12
                    Case 13
                    Case 14
                    Case 15
                    Case 16
                    Case 17
                    Case 18
                    Case 19
                    Case 20
                    Case 21
                    Case 22
                    Case 23
                    Case 24
                    Case 25
                    Case 26
                    Case 27
                    Case 28
                    Case 29
                    Case 30
                    Case 31
                    Case 32
                End Select

                ' The sizes used for lesson and room text depend only on periodCount. Up to 7
                ' periods they are 8 and 7.1 points, for 8 or 9 periods both are 6, and from 10 on
                ' both are 5. With periodCount = 10 both following tests pass in turn, and the
                ' second leaves 5.
                lessonFontSize = 8F
                roomFontSize = 7.1F
                If periodCount > 7 Then
                    lessonFontSize = 6
                    roomFontSize = 6
                End If
                If periodCount > 9 Then
                    lessonFontSize = 5
                    roomFontSize = 5
                End If

                ' A user whose ContactCache.Teacher is exactly "Demo" is stopped here, after the
                ' network check but before the save dialog, so no file is written for that
                ' account.
                If ScheduleData.ContactCache.Teacher = "Demo" Then
                    MsgBox("Demo kısıtlı bir kullanıcıdır. PDF'ye yazdırabilmek için, farklı bir kullanıcıyla giriş yapın.")
                    Exit Sub
                End If

                ' The Helvetica base font uses the Cp1254 encoding, the Windows Turkish code page,
                ' so characters such as ş, ğ and İ in the fixed labels and the data can be shown.
                ' The font is not embedded, so the viewer supplies the glyphs. Every Font built
                ' from base shares this encoding.
                Dim base As BaseFont = BaseFont.CreateFont(BaseFont.HELVETICA, "Cp1254", BaseFont.NOT_EMBEDDED)
                Dim slotFont As New Font(base, 5, iTextSharp.text.Font.NORMAL)
                ' whiteSmallFont and whiteHeaderFont draw white text, so they are used only on
                ' header and label cells that set a BackgroundColor.
                Dim whiteSmallFont As New Font(base, 10, iTextSharp.text.Font.BOLD, New BaseColor(255, 255, 255))
                Dim bodyFont As New Font(base, 12, iTextSharp.text.Font.NORMAL)
                Dim titleFont As New Font(base, 24, iTextSharp.text.Font.BOLD)
                Dim headingFont As New Font(base, 18, iTextSharp.text.Font.BOLD)
                Dim schoolFont As New Font(base, 24, iTextSharp.text.Font.BOLD)
                Dim whiteHeaderFont As New Font(base, 14, iTextSharp.text.Font.BOLD, New BaseColor(255, 255, 255))
                ' lessonFont and roomFont carry the periodCount-based sizes and are used only for
                ' the lesson cells of the two overview grids. The weekly pages use the fixed
                ' 12-point bodyFont instead.
                Dim lessonFont As New Font(base, lessonFontSize, iTextSharp.text.Font.NORMAL)
                Dim roomFont As New Font(base, roomFontSize, iTextSharp.text.Font.NORMAL)

                Dim sPDFOutputPath0 As String
                ' The filter limits the dialog to .pdf files, and the dialog starts in a subfolder
                ' of the user's desktop. The chosen FileName is used unchanged as the output path.
                SaveDialog.Filter = ("Bridarix Schedule Maker File|*.pdf")
                SaveDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\ALNENOR\Örnek Veri Dosyaları"

                ' Cancelling the dialog skips all building, uploading and messages, and the method
                ' simply ends.
                If SaveDialog.ShowDialog = DialogResult.OK Then
                    sPDFOutputPath0 = SaveDialog.FileName

                    ' The log line is written as soon as a path is chosen, before any page exists.
                    AppendLog("PDF oluşturuldu...")
                    ' Path.GetFileName keeps only the name and extension. For example, a chosen
                    ' path ending in \Exports\week.pdf leaves "week.pdf" here.
                    ScheduleData.Plan.Teacher = Path.GetFileName(SaveDialog.FileName)
                    ' cp is an empty paragraph. The same object is added before each overview grid
                    ' and at the top of each class page.
                    Dim cp As New Paragraph

                    Dim courierFont As New Font(iTextSharp.text.Font.COURIER, 14, iTextSharp.text.Font.BOLD, BaseColor.BLACK)
                    Dim helveticaFont As New Font(iTextSharp.text.Font.HELVETICA, 14, iTextSharp.text.Font.BOLD, BaseColor.BLACK)
                    Dim symbolFont As New Font(iTextSharp.text.Font.SYMBOL, 18, iTextSharp.text.Font.BOLD, BaseColor.ORANGE)
                    Dim timesFont As New Font(iTextSharp.text.Font.TIMES_ROMAN, 18, iTextSharp.text.Font.BOLD, BaseColor.BLUE)
                    Dim undefinedFont As New Font(iTextSharp.text.Font.UNDEFINED, 18, iTextSharp.text.Font.BOLD, BaseColor.BLUE)
                    Dim zapfFont As New Font(iTextSharp.text.Font.ZAPFDINGBATS, 18, iTextSharp.text.Font.BOLD, BaseColor.BLUE)

                    ' The page starts as A4 with all four margins at zero and is turned to
                    ' landscape before Open. Every page is therefore 842 by 595 points, and a
                    ' WidthPercentage of 95 spans about 800 points.
                    Dim doc As New Document(PageSize.A4, 0, 0, 0, 0)
                    doc.SetPageSize(iTextSharp.text.PageSize.A4.Rotate())

                    ' FileMode.Create replaces any existing file at the chosen path. The stream is
                    ' handed to the writer, and the file is finished by doc.Close in the Finally
                    ' block.
                    Dim writer As PdfWriter = PdfWriter.GetInstance(doc, New FileStream(sPDFOutputPath0, FileMode.Create))

                    ' cell is one variable reused for every cell of every table. Each step assigns
                    ' a new PdfPCell before setting properties, so no setting carries over from
                    ' the previous cell.
                    Dim cell As New PdfPCell
                    ' Open must come before the first Add or NewPage on this document.
                    doc.Open()
                    Try

                    Dim printClassTable As Boolean = True
                    If printClassTable = True Then
                        ' Columns are the rotated title, the group label, the period label, then
                        ' one column per entry in Branches. The header row and every body row
                        ' must add up to this count, or cells shift into the wrong columns.
                        Dim classTable As New PdfPTable(ScheduleData.Plan.BranchCount + 3)
                        Dim classTitleTable As New PdfPTable(1)
                        Dim introTable As New PdfPTable(1)
                        Dim classSignTable As New PdfPTable(4)

                        Dim classWidths(ScheduleData.Plan.BranchCount + 2) As Integer

                        Dim introCell As New PdfPCell(New Phrase(New Chunk(" ... ")))

                        ' The intro is a one-column, borderless table holding a single centred
                        ' cell. HorizontalAlignment 1 is centre and VerticalAlignment 5 is middle
                        ' in iTextSharp's Element constants; these are the values used for almost
                        ' every cell in this method.
                        introCell = New PdfPCell(New Phrase(New Chunk("...", bodyFont)))

                        introCell.HorizontalAlignment = 1
                        introCell.VerticalAlignment = 5
                        introCell.Border = 0

                        introTable.AddCell(introCell)
                        ' NewPage on a page that has no content yet does not add a blank page, so
                        ' the intro still lands on the first page.
                        doc.NewPage()
                        doc.Add(introTable)

                        For col As Short = 0 To ScheduleData.Plan.BranchCount + 2
                            ' Every column gets the same value, and SetWidths uses the values only
                            ' as proportions, so all d + 3 columns end up equally wide. The
                            ' leftMargin value cancels out. Plan.BranchCount must be nonzero for this
                            ' division. With d = 12, 200 / 12 rounds to 17 for each column.
                            classWidths(col) = (leftMargin + classTable.TotalWidth - 0) / (ScheduleData.Plan.BranchCount)
                        Next

                        ' SetWidths needs exactly as many entries as the table has columns.
                        ' classWidths has BranchCount + 3 entries because a VB array declared with
                        ' upper bound n holds n + 1 elements.
                        classTable.SetWidths(classWidths)
                        classTable.DefaultCell.Padding = 3

                        ' Widths are relative. WidthPercentage 95 with HorizontalAlignment 1 makes
                        ' the grid take 95 percent of the page width, centred.
                        classTable.WidthPercentage = 95

                        classTable.HorizontalAlignment = 1
                        classTable.DefaultCell.BorderWidth = 1
                        classTitleTable.DefaultCell.Padding = 3
                        classTitleTable.WidthPercentage = 95

                        classTitleTable.HorizontalAlignment = 1
                        Dim spareTable As New PdfPTable(1)
                        Dim spareCell As New PdfPCell(New Phrase(New Chunk("zse", bodyFont)))

                        ' The rotated title joins Plan.Subtitle, Footer and Header with single
                        ' spaces and appends Title in parentheses. Values A, B, C and D give "A B
                        ' C ( D )".
                        cell = New PdfPCell(New Phrase(New Chunk((ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"), whiteHeaderFont)))

                        spareTable.AddCell(spareCell)

                        ' The title cell spans the header row plus all 5 × periodCount body rows,
                        ' so its rowspan is 5 × periodCount + 1. Its height is one row's share.
                        ' With topMargin 30 and periodCount 8, the rowspan is 41 and each share is
                        ' (520 − 30) / 41, about 11.95 points. Rotation 90 turns the text to run
                        ' along the cell's height.
                        cell.FixedHeight = (520 - topMargin) / ((5 * periodCount) + 1)
                        cell.Rowspan = (5 * periodCount) + 1
                        cell.Rotation = 90

                        cell.VerticalAlignment = 2
                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5
                        cell.BackgroundColor = New BaseColor(139, 193, 176)

                        classTable.AddCell(cell)

                        ' The second and third header cells label the group column ("Günler",
                        ' days) and the period column. Both are fixed at 20 points, unlike the
                        ' computed height of the body rows.
                        cell = New PdfPCell(New Phrase(New Chunk("Günler", whiteHeaderFont)))
                        cell.FixedHeight = 20
                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5
                        cell.BackgroundColor = New BaseColor(139, 193, 176)
                        classTable.AddCell(cell)

                        cell = New PdfPCell(New Phrase(New Chunk("Giriş-Çıkış", whiteHeaderFont)))

                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5

                        cell.FixedHeight = 20
                        cell.BackgroundColor = New BaseColor(139, 193, 176)

                        classTable.AddCell(cell)

                        ' One header cell per class column, in the same order the body loop reads
                        ' Branches.
                        For dayIndex As Short = 0 To ScheduleData.Plan.BranchCount - 1
                            cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Branches(dayIndex).Subject, whiteHeaderFont)))

                            cell.HorizontalAlignment = 1

                            cell.VerticalAlignment = 5

                            cell.FixedHeight = 20
                            cell.BackgroundColor = New BaseColor(139, 193, 176)

                            classTable.AddCell(cell)
                        Next

                        ' groupRow and rowCounter split the flat row number into a group and a
                        ' position inside it. rowCounter counts up to periodCount, then resets
                        ' while groupRow moves on. When the slot is computed, groupRow therefore
                        ' equals row \ periodCount.
                        Dim groupRow As Short = 0
                        Dim rowCounter As Short = 0

                        ' Each group takes periodCount consecutive rows and reads slots groupRow ×
                        ' 10 plus the position in the group. With periodCount 8, rows 0–7 read
                        ' slots 0–7, rows 8–15 read slots 10–17, and row 9 reads slot 11. One
                        ' group's slots stay below the next group's start only while periodCount
                        ' is at most 10.
                        For row As Short = 0 To (5 * periodCount) - 1
                            Dim slot As Short = (groupRow * 10) + (row Mod periodCount)

                            ' This test picks the first row of each group, where the rotated group
                            ' label with rowspan periodCount is added. Later rows of the group get
                            ' no label cell, because that span already fills the column. The test
                            ' can only match when periodCount is at least 2, since any number Mod
                            ' 1 is 0.
                            If (row + 1) Mod periodCount = 1 Then

                                ' The label comes from Week.Names at the index FindGroupIndex
                                ' returns for the first slot of the group.
                                cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Week.Names(ScheduleData.FindGroupIndex(slot)), whiteHeaderFont)))
                                cell.VerticalAlignment = 2
                                cell.HorizontalAlignment = 1

                                cell.VerticalAlignment = 5
                                cell.Rowspan = periodCount
                                cell.Rotation = 90
                                cell.BackgroundColor = New BaseColor(139, 193, 176)

                                cell.FixedHeight = (520 - topMargin) / ((5 * periodCount) + 1)

                                classTable.AddCell(cell)
                            End If
                            ' The period label shows the position in the group, counted from 1,
                            ' and in parentheses the matching entries of Plan.Lines and
                            ' Plan.AltLines. (row + 1) Mod periodCount gives that position except
                            ' on a group's last row, where it is 0 and periodCount is used
                            ' instead. With periodCount 8, row 10 gives position 3 and reads index
                            ' 2, while row 15 gives 8 and reads index 7.
                            If (row + 1) Mod periodCount = 0 Then
                                cell = New PdfPCell(New Phrase(New Chunk((periodCount.ToString() & "-" & "(" & ScheduleData.Plan.Lines(periodCount - 1) & "-" & ScheduleData.Plan.AltLines(periodCount - 1) & ")"), slotFont)))
                            Else
                                cell = New PdfPCell(New Phrase(New Chunk((((row + 1) Mod periodCount).ToString() & "-" & "(" & ScheduleData.Plan.Lines(((row + 1) Mod periodCount) - 1) & "-" & ScheduleData.Plan.AltLines(((row + 1) Mod periodCount) - 1) & ")"), slotFont)))
                            End If
                            cell.VerticalAlignment = 5
                            cell.HorizontalAlignment = 1

                            cell.BackgroundColor = New BaseColor(139, 193, 176)
                            ' All cells of a body row get this same fixed height, so a row's
                            ' height does not grow with the amount of text in it.
                            cell.FixedHeight = (520 - topMargin) / ((5 * periodCount) + 1)
                            classTable.AddCell(cell)

                            ' The counters advance only after slot was computed at the top of this
                            ' pass, so the class cells below still use this row's slot.
                            rowCounter += 1
                            If rowCounter = periodCount Then
                                rowCounter = 0
                                groupRow += 1
                            End If

                            ' dersler yazılıyor
                            For classIndex As Short = 0 To ScheduleData.Plan.BranchCount - 1
                                ' A flagged slot shows Codes and Texts joined with a dash, and an
                                ' unflagged one shows a single dash. Exactly BranchCount cells are
                                ' added either way, which completes the row.
                                If ScheduleData.Branches(classIndex).Marks(slot) Then
                                    cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Branches(classIndex).Codes(slot) & "-" & ScheduleData.Branches(classIndex).Texts(slot), lessonFont)))
                                Else
                                    cell = New PdfPCell(New Phrase(New Chunk("-", lessonFont)))
                                End If
                                cell.HorizontalAlignment = 1
                                cell.VerticalAlignment = 5
                                cell.FixedHeight = (520 - topMargin) / ((5 * periodCount) + 1)
                                classTable.AddCell(cell)
                            Next
                        Next

                        Dim pdfFolder As String = "C:\PDFs\"
                        If System.IO.Directory.Exists(pdfFolder) = False Then
                            System.IO.Directory.CreateDirectory(pdfFolder)
                        End If

                        doc.Add(cp)

                        doc.Add(classTable)   ' ders ve saat bilgilerinin oldugu tablo
                        doc.Add(New Paragraph(" "))
                        classTitleTable.Rows.Clear()
                        ' The signature block is two rows of four columns: three blank cells, then
                        ' the name in Plan.Caption on the right, and below it three blanks and the
                        ' title. A row with fewer than four cells is not drawn, so each row must
                        ' be filled completely.
                        For i As Short = 1 To 3
                            cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))
                            cell.HorizontalAlignment = 2
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classSignTable.AddCell(cell)
                        Next
                        cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Plan.Caption, bodyFont)))
                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5
                        cell.Border = 0
                        classSignTable.AddCell(cell)

                        For i As Short = 1 To 3
                            cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))

                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classSignTable.AddCell(cell)
                        Next
                        cell = New PdfPCell(New Phrase(New Chunk("Okul Müdürü", bodyFont)))
                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5
                        cell.Border = 0
                        classSignTable.AddCell(cell)
                        doc.Add(classSignTable)
                        ' The footer joins a fixed label, the spacer and Now.ToString. The
                        ' timestamp therefore uses the current culture's date and time format and
                        ' records when this page was built.
                        doc.Add(New Paragraph("  Bridarix Schedule Maker" & spacer & Now.ToString))
                    End If

                    Dim printRoomTable As Boolean = True

                    If printRoomTable = True Then
                        ' Columns are the rotated title, the group label, the period label, then
                        ' one column per entry in Teachers. The header and body rows must fill
                        ' exactly Plan.TeacherCount + 3 cells per row.
                        Dim roomTable As New PdfPTable(ScheduleData.Plan.TeacherCount + 3)
                        Dim roomTitleTable As New PdfPTable(1)
                        Dim roomSignTable As New PdfPTable(4)

                        Dim roomWidths(ScheduleData.Plan.TeacherCount + 2) As Integer
                        For col As Short = 0 To ScheduleData.Plan.TeacherCount + 2
                            ' Same equal-width rule as the class overview: every column gets the
                            ' same value, so only the column count matters. Plan.TeacherCount must be nonzero
                            ' for this division.
                            roomWidths(col) = (rightMargin + roomTable.TotalWidth - 0) / (ScheduleData.Plan.TeacherCount)
                        Next

                        ' roomWidths has TeacherCount + 3 entries, matching roomTable's column
                        ' count as SetWidths requires.
                        roomTable.SetWidths(roomWidths)
                        roomTable.DefaultCell.Padding = 3

                        roomTable.WidthPercentage = 95

                        roomTable.HorizontalAlignment = 1
                        roomTable.DefaultCell.BorderWidth = 1
                        roomTitleTable.DefaultCell.Padding = 3
                        roomTitleTable.WidthPercentage = 95

                        roomTitleTable.HorizontalAlignment = 1

                        cell = New PdfPCell(New Phrase(New Chunk((ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"), whiteHeaderFont)))

                        ' The teacher grid's title cell uses the same span and height formula as
                        ' the class grid's, so it covers the header row and all 5 × periodCount
                        ' body rows.
                        cell.FixedHeight = (520 - topMargin) / ((5 * periodCount) + 1)

                        cell.Rowspan = (5 * periodCount) + 1

                        cell.Rotation = 90

                        cell.VerticalAlignment = 2
                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5
                        cell.BackgroundColor = New BaseColor(139, 193, 176)
                        roomTable.AddCell(cell)

                        ' These two header cells label the group and period columns of the teacher
                        ' grid, ahead of one header per teacher.
                        cell = New PdfPCell(New Phrase(New Chunk("Günler", whiteHeaderFont)))
                        cell.FixedHeight = 20
                        cell.HorizontalAlignment = 1
                        cell.BackgroundColor = New BaseColor(139, 193, 176)

                        roomTable.AddCell(cell)

                        cell = New PdfPCell(New Phrase(New Chunk("Giriş-Çıkış", whiteHeaderFont)))

                        cell.FixedHeight = 20
                        cell.HorizontalAlignment = 1
                        cell.FixedHeight = 10
                        cell.BackgroundColor = New BaseColor(139, 193, 176)
                        roomTable.AddCell(cell)

                        ' Headers are read from Teachers(roomIndex).Teacher in the same order the
                        ' body loop reads Teachers, so each column's header matches its lesson
                        ' cells.
                        For roomIndex As Short = 0 To ScheduleData.Plan.TeacherCount - 1
                            cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Teachers(roomIndex).Teacher, whiteHeaderFont)))

                            cell.HorizontalAlignment = 1

                            cell.VerticalAlignment = 5

                            cell.FixedHeight = 20
                            cell.BackgroundColor = New BaseColor(139, 193, 176)
                            roomTable.AddCell(cell)
                        Next
                        Dim groupRow As Short = 0
                        Dim rowCounter As Short = 0

                        ' The row loop repeats the class grid's scheme. groupRow × 10 plus the
                        ' position in the group gives the slot, the first row of each group adds
                        ' the spanning label, and every row adds one period label and TeacherCount
                        ' lesson cells.
                        For row As Short = 0 To (5 * periodCount) - 1
                            Dim slot As Short = (groupRow * 10) + (row Mod periodCount)
                            If (row + 1) Mod periodCount = 1 Then

                                cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Week.Names(ScheduleData.FindGroupIndex(slot)), whiteHeaderFont)))
                                cell.VerticalAlignment = 2
                                cell.HorizontalAlignment = 1

                                cell.VerticalAlignment = 5
                                cell.Rowspan = periodCount
                                cell.Rotation = 90
                                cell.BackgroundColor = New BaseColor(139, 193, 176)

                                roomTable.AddCell(cell)
                            End If
                            If (row + 1) Mod periodCount = 0 Then
                                cell = New PdfPCell(New Phrase(New Chunk((periodCount.ToString() & "-" & "(" & ScheduleData.Plan.Lines(periodCount - 1) & "-" & ScheduleData.Plan.AltLines(periodCount - 1) & ")"), slotFont)))
                            Else
                                cell = New PdfPCell(New Phrase(New Chunk((((row + 1) Mod periodCount).ToString() & "-" & "(" & ScheduleData.Plan.Lines(((row + 1) Mod periodCount) - 1) & "-" & ScheduleData.Plan.AltLines(((row + 1) Mod periodCount) - 1) & ")"), slotFont)))
                            End If
                            cell.VerticalAlignment = 5
                            cell.HorizontalAlignment = 1

                            cell.BackgroundColor = New BaseColor(139, 193, 176)
                            cell.FixedHeight = (520 - topMargin) / ((5 * periodCount) + 1)
                            roomTable.AddCell(cell)

                            rowCounter += 1
                            If rowCounter = periodCount Then
                                rowCounter = 0
                                groupRow += 1
                            End If

                            ' dersler yazılıyor
                            For roomIndex As Short = 0 To ScheduleData.Plan.TeacherCount - 1
                                ' Only slots flagged in m are filled. Unflagged slots get an empty
                                ' cell so the row still has Plan.TeacherCount cells.
                                If ScheduleData.Teachers(roomIndex).Marks(slot) Then
                                    ' A flagged slot shows Codes and Texts joined with a dash, in
                                    ' the periodCount-sized roomFont.
                                    cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Teachers(roomIndex).Codes(slot) & "-" & ScheduleData.Teachers(roomIndex).Texts(slot), roomFont)))
                                Else
                                    cell = New PdfPCell(New Phrase(New Chunk("", roomFont)))
                                End If
                                cell.HorizontalAlignment = 1

                                cell.VerticalAlignment = 5

                                cell.FixedHeight = (520 - topMargin) / ((5 * periodCount) + 1)

                                roomTable.AddCell(cell)
                            Next
                        Next

                        ' NewPage starts the teacher grid on its own page. A blank paragraph and
                        ' the empty cp come before the table.
                        doc.NewPage()
                        doc.Add(New Paragraph(" "))
                        doc.Add(cp)
                        doc.Add(roomTable)   ' ders ve saat bilgilerinin oldugu tablo
                        doc.Add(New Paragraph(" "))
                        roomTitleTable.Rows.Clear()
                        For i As Short = 1 To 3
                            cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))
                            cell.HorizontalAlignment = 2
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            roomSignTable.AddCell(cell)
                        Next
                        cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Plan.Caption, bodyFont)))

                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5
                        cell.Border = 0
                        roomSignTable.AddCell(cell)
                        For i As Short = 1 To 3
                            cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))

                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            roomSignTable.AddCell(cell)
                        Next
                        cell = New PdfPCell(New Phrase(New Chunk("Okul Müdürü", bodyFont)))
                        cell.HorizontalAlignment = 1
                        cell.VerticalAlignment = 5
                        cell.Border = 0
                        roomSignTable.AddCell(cell)
                        doc.Add(roomSignTable)

                        ' The teacher grid ends with its own two-row signature block and a footer
                        ' stamped with the time it was built.
                        doc.Add(New Paragraph("  Bridarix Schedule Maker" & spacer & Now.ToString))

                    End If

                    ' The list position is used directly as the index into Teachers, so the order
                    ' of items in this list has to match the order of Teachers.
                    For teacherIndex As Short = 0 To My.Forms.form_export.TeacherListBox.Items.Count - 1

                        ' Only checked entries produce a page. An empty list, or one with nothing
                        ' checked, adds no weekly teacher pages.
                        If My.Forms.form_export.TeacherListBox.GetItemChecked(teacherIndex) Then
                            ' The weekly table has six columns: one for period labels and one for
                            ' each of five days. The widths are proportions, so the label column
                            ' takes 30/280, about 11 percent, of the table width.
                            Dim teacherTable As New PdfPTable(6)
                            Dim teacherTitleTable As New PdfPTable(1)
                            Dim teacherSignTable As New PdfPTable(4)

                            Dim columnWidths As Integer() = {30, 50, 50, 50, 50, 50}

                            teacherTable.SetWidths(columnWidths)
                            teacherTable.DefaultCell.Padding = 3

                            teacherTable.WidthPercentage = 95

                            teacherTable.HorizontalAlignment = 1
                            teacherTable.DefaultCell.BorderWidth = 1
                            teacherTitleTable.DefaultCell.Padding = 3
                            teacherTitleTable.WidthPercentage = 95

                            teacherTitleTable.HorizontalAlignment = 1

                            ' The corner cell holds a fixed text in white on the page's header
                            ' background. With the five day cells it completes the first header
                            ' row.
                            cell = New PdfPCell(New Phrase(New Chunk("ALNENOR", whiteHeaderFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.BackgroundColor = New BaseColor(64, 150, 255)
                            teacherTable.AddCell(cell)

                            ' Weekly pages always show five days, with headers taken from the
                            ' first five entries of Week.Names, the same labels used for the
                            ' overview groups.
                            For dayIndex As Short = 0 To 4
                                ' The period label column is the first cell of every following
                                ' row, so each row needs exactly five day cells after it.
                                cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Week.Names(dayIndex), whiteHeaderFont)))
                                cell.HorizontalAlignment = 1
                                cell.VerticalAlignment = 5
                                cell.FixedHeight = 40
                                cell.BackgroundColor = New BaseColor(64, 150, 255)

                                teacherTable.AddCell(cell)
                            Next

                            For period As Short = 0 To periodCount - 1
                                ' Each period label puts the period number, counted from 1, on one
                                ' line and the matching Lines and AltLines entries in parentheses
                                ' below it.
                                cell = New PdfPCell(New Phrase(New Chunk((period + 1) & vbCrLf & "(" & ScheduleData.Plan.Lines(period) & "-" & ScheduleData.Plan.AltLines(period) & ")", whiteSmallFont)))
                                cell.VerticalAlignment = 5
                                cell.HorizontalAlignment = 1
                                cell.BackgroundColor = New BaseColor(64, 150, 255)

                                teacherTable.AddCell(cell)
                                ' dersler yazılıyor
                                For dayIndex As Short = 0 To 4
                                    ' The slot for day d and period p is d × 10 + p, the same
                                    ' stride as the overview grids, so day 2, period 3 reads slot
                                    ' 23. A flagged slot shows Codes and Labels on two lines. An
                                    ' unflagged one gets only a line break.
                                    If ScheduleData.Teachers(teacherIndex).Marks(dayIndex * 10 + period) = True Then

                                        cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Teachers(teacherIndex).Codes(dayIndex * 10 + period) & vbCrLf & ScheduleData.Teachers(teacherIndex).Labels(dayIndex * 10 + period), bodyFont)))

                                    Else

                                        cell = New PdfPCell(New Phrase(New Chunk(vbCrLf, bodyFont)))

                                    End If

                                    cell.HorizontalAlignment = 1

                                    cell.VerticalAlignment = 5

                                    cell.VerticalAlignment = 5
                                    ' The lesson rows share 315 points, so each is 315 /
                                    ' periodCount high: 45 points for 7 periods, 31.5 for 10. The
                                    ' period label cell sets no fixed height of its own.
                                    cell.FixedHeight = 315 / periodCount

                                    teacherTable.AddCell(cell)
                                Next

                            Next

                            ' Each checked teacher starts a new page. The title table is filled
                            ' after the timetable was built but is added to the document before
                            ' it.
                            doc.NewPage()
                            doc.Add(New Paragraph(" "))

                            ' The title table stacks, centred or left aligned and without borders:
                            ' two fixed heading lines, the plan title in titleFont, a blank line,
                            ' the addressed teacher, and the notes sentence.
                            cell = New PdfPCell(New Phrase(New Chunk("T.C.", bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherTitleTable.AddCell(cell)
                            cell = New PdfPCell(New Phrase(New Chunk("MİLLİ EĞİTİM BAKANLIĞI", bodyFont)))

                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherTitleTable.AddCell(cell)
                            cell = New PdfPCell(New Phrase(New Chunk((ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"), titleFont)))
                            cell.VerticalAlignment = 2
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherTitleTable.AddCell(cell)
                            cell = New PdfPCell(New Phrase(New Chunk((" "), bodyFont)))
                            cell.HorizontalAlignment = 0
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherTitleTable.AddCell(cell)
                            ' The teacher's name comes from the same Teachers entry that supplies
                            ' the timetable cells below.
                            cell = New PdfPCell(New Phrase(New Chunk(("Sayın . " & ScheduleData.Teachers(teacherIndex).Subject), headingFont)))
                            cell.HorizontalAlignment = 0
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherTitleTable.AddCell(cell)

                            ' Plan.Notes is placed after eight blanks and before a fixed sentence
                            ' saying that the weekly lesson schedule for the programme is shown
                            ' below.
                            cell = New PdfPCell(New Phrase(New Chunk("        " & ScheduleData.Plan.Notes & "   Eğitim-Öğretim yılında uygulanacak olan programda haftalık ders çizelgeniz aşağıya çıkarılmıştır.", bodyFont)))
                            cell.HorizontalAlignment = 0
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherTitleTable.AddCell(cell)

                            doc.Add(teacherTitleTable)
                            doc.Add(New Paragraph(" "))
                            doc.Add(teacherTable)
                            doc.Add(New Paragraph(" "))
                            teacherTitleTable.Rows.Clear()
                            ' Each teacher page ends with the same two-row signature block as the
                            ' overview grids, with Plan.Caption above the fixed title in the
                            ' fourth column, followed by its own footer.
                            For i As Short = 1 To 3
                                cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))
                                cell.HorizontalAlignment = 2
                                cell.VerticalAlignment = 5
                                cell.Border = 0
                                teacherSignTable.AddCell(cell)
                            Next
                            cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Plan.Caption, bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherSignTable.AddCell(cell)
                            For i As Short = 1 To 3
                                cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))

                                cell.HorizontalAlignment = 1
                                cell.VerticalAlignment = 5
                                cell.Border = 0
                                teacherSignTable.AddCell(cell)
                            Next
                            cell = New PdfPCell(New Phrase(New Chunk("Okul Müdürü", bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            teacherSignTable.AddCell(cell)
                            doc.Add(teacherSignTable)
                            doc.Add(New Paragraph("  Bridarix Schedule Maker" & spacer & Now.ToString))
                        End If

                    Next

                    ' The list position is used directly as the index into Branches, so the
                    ' order of items in this list has to match the order of Branches.
                    For classIndex As Short = 0 To My.Forms.form_export.BranchListBox.Items.Count - 1

                        ' Only checked classes get a weekly page. Each one repeats the six-column
                        ' layout and widths of the teacher pages with its own header background.
                        If My.Forms.form_export.BranchListBox.GetItemChecked(classIndex) Then
                            Dim classWeekTable As New PdfPTable(6)
                            Dim classWeekTitleTable As New PdfPTable(1)
                            Dim classWeekSignTable As New PdfPTable(4)

                            Dim columnWidths As Integer() = {30, 50, 50, 50, 50, 50}

                            classWeekTable.SetWidths(columnWidths)
                            classWeekTable.DefaultCell.Padding = 3

                            classWeekTable.WidthPercentage = 95

                            classWeekTable.HorizontalAlignment = 1
                            classWeekTable.DefaultCell.BorderWidth = 1
                            classWeekTitleTable.DefaultCell.Padding = 3
                            classWeekTitleTable.WidthPercentage = 95

                            classWeekTitleTable.HorizontalAlignment = 1

                            cell = New PdfPCell(New Phrase(New Chunk("ALNENOR", whiteHeaderFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.BackgroundColor = New BaseColor(147, 54, 132)
                            classWeekTable.AddCell(cell)

                            For dayIndex As Short = 0 To 4
                                cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Week.Names(dayIndex), whiteHeaderFont)))
                                cell.HorizontalAlignment = 1
                                cell.VerticalAlignment = 5
                                cell.FixedHeight = 40
                                cell.BackgroundColor = New BaseColor(147, 54, 132)
                                classWeekTable.AddCell(cell)
                            Next

                            For period As Short = 0 To periodCount - 1

                                ' The period label matches the teacher pages: the number counted
                                ' from 1, then the Lines and AltLines entries for that period.
                                cell = New PdfPCell(New Phrase(New Chunk((period + 1) & vbCrLf & "(" & ScheduleData.Plan.Lines(period) & "-" & ScheduleData.Plan.AltLines(period) & ")", whiteSmallFont)))
                                cell.VerticalAlignment = 5
                                cell.HorizontalAlignment = 1

                                cell.BackgroundColor = New BaseColor(147, 54, 132)
                                classWeekTable.AddCell(cell)

                                ' dersler yazılıyor
                                For dayIndex As Short = 0 To 4
                                    ' Unlike the teacher pages, no Marks check is made here. Every
                                    ' slot prints its Names and Labels entries on two lines, so a
                                    ' free slot shows whatever those arrays hold for it.
                                    cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Branches(classIndex).Names(dayIndex * 10 + period) & vbCrLf & ScheduleData.Branches(classIndex).Labels(dayIndex * 10 + period), bodyFont)))
                                    cell.HorizontalAlignment = 1
                                    cell.VerticalAlignment = 5
                                    cell.FixedHeight = 315 / periodCount

                                    classWeekTable.AddCell(cell)
                                Next
                            Next

                            doc.NewPage()
                            ' The class page starts with cp, where a teacher page starts with a
                            ' blank paragraph.
                            doc.Add(cp)

                            cell = New PdfPCell(New Phrase(New Chunk("T.C.", bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekTitleTable.AddCell(cell)
                            cell = New PdfPCell(New Phrase(New Chunk("MİLLİ EĞİTİM BAKANLIĞI", bodyFont)))

                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekTitleTable.AddCell(cell)

                            cell = New PdfPCell(New Phrase(New Chunk((ScheduleData.Plan.Subtitle & " " & ScheduleData.Plan.Footer & " " & ScheduleData.Plan.Header & " ( " & ScheduleData.Plan.Title & " )"), titleFont)))
                            cell.VerticalAlignment = 2
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekTitleTable.AddCell(cell)

                            ' The class name comes from the same Branches entry that supplies
                            ' the timetable cells.
                            cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Branches(classIndex).Title & "", schoolFont)))
                            ' The class title is left aligned in the 24-point bold schoolFont,
                            ' larger than the teacher name on teacher pages.
                            cell.HorizontalAlignment = 0
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekTitleTable.AddCell(cell)
                            cell = New PdfPCell(New Phrase(New Chunk(" ", bodyFont)))
                            cell.HorizontalAlignment = 0
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekTitleTable.AddCell(cell)

                            ' The notes line is the same as on the teacher pages: Plan.Notes after
                            ' eight blanks, then the fixed sentence.
                            cell = New PdfPCell(New Phrase(New Chunk("        " & ScheduleData.Plan.Notes & "   Eğitim-Öğretim yılında uygulanacak olan programda haftalık ders çizelgeniz aşağıya çıkarılmıştır.", bodyFont)))
                            cell.HorizontalAlignment = 0
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekTitleTable.AddCell(cell)

                            doc.Add(classWeekTitleTable)
                            doc.Add(New Paragraph(" "))
                            doc.Add(classWeekTable)
                            doc.Add(New Paragraph(" "))
                            classWeekTitleTable.Rows.Clear()
                            ' The class signature block puts the name in Branches(classIndex).Remark
                            ' over "Müdür Yardımcısı" on the left, and Plan.Caption over "Okul Müdürü"
                            ' on the right. Each row still needs exactly four cells to be drawn.
                            cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Branches(classIndex).Remark, bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekSignTable.AddCell(cell)
                            For i As Short = 1 To 2
                                cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))
                                cell.HorizontalAlignment = 2
                                cell.VerticalAlignment = 5
                                cell.Border = 0
                                classWeekSignTable.AddCell(cell)
                            Next
                            cell = New PdfPCell(New Phrase(New Chunk(ScheduleData.Plan.Caption, bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekSignTable.AddCell(cell)
                            cell = New PdfPCell(New Phrase(New Chunk("Müdür Yardımcısı", bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekSignTable.AddCell(cell)
                            For i As Short = 1 To 2
                                cell = New PdfPCell(New Phrase(New Chunk("", bodyFont)))

                                cell.HorizontalAlignment = 1
                                cell.VerticalAlignment = 5
                                cell.Border = 0
                                classWeekSignTable.AddCell(cell)
                            Next
                            cell = New PdfPCell(New Phrase(New Chunk("Okul Müdürü", bodyFont)))
                            cell.HorizontalAlignment = 1
                            cell.VerticalAlignment = 5
                            cell.Border = 0
                            classWeekSignTable.AddCell(cell)

                            doc.Add(classWeekSignTable)
                            doc.Add(New Paragraph("  Bridarix Schedule Maker" & spacer & Now.ToString))

                        End If

                    Next

                    Finally
                    ' Closing here, after all pages and before the uploads, finishes the file, so
                    ' the upload calls below read a complete PDF. Finally also closes it when a
                    ' build step throws.
                    doc.Close()
                    End Try

                    ' Plan.Teacher was set to the chosen file name when the dialog closed, so the PDF is
                    ' uploaded under that name.
                    UploadPdfFile(sPDFOutputPath0, ScheduleData.Plan.Teacher)

                    ' The schedule data file is uploaded alongside the PDF under the name held in
                    ' Plan.Subject.
                    UploadHkksFile(ScheduleData.FilePath, ScheduleData.Plan.Subject)

                    ' The message shows the full chosen path, while only the file name was kept in
                    ' Plan.Teacher.
                    MsgBox("Kaydedilen klasör : " & vbCrLf & SaveDialog.FileName, vbInformation, "PDF'ye Aktarıldı")
                    ' A viewer is launched only if a file exists at the chosen path.
                    If My.Computer.FileSystem.FileExists(sPDFOutputPath0) Then
                        Try
                            ' The first attempt starts a program by a fixed name, with the PDF
                            ' path as its argument. If that throws, the second attempt starts the
                            ' PDF path itself. Only when both throw is the user asked to install a
                            ' reader.
                            System.Diagnostics.Process.Start("acrobat", sPDFOutputPath0)
                        Catch ex As Exception
                            Try
                                System.Diagnostics.Process.Start(sPDFOutputPath0)
                            Catch ex2 As Exception
                                MsgBox("Instal Acrobat Reader")
                            End Try
                        End Try
                    Else
                        ' Reached when, after building and uploading, no file exists at the chosen
                        ' path.
                        MsgBox("File not found.")
                    End If
                End If

            End If
        Else
            ' With no schedule loaded, nothing is written. The first entry of MessageTexts is shown
            ' as the message.
            MsgBox(ScheduleData.MessageTexts(0))
        End If

    End Sub

End Class
