' Turns the filtered records of a random-access file with 5000-byte records into rows of the
' course table, entries in ScheduleData.Courses and items in the course picker. The header record
' first sets Plan.CourseCount and sizes Courses. Then every record is read in turn into the shared
' ScheduleData.CodeList buffer, and each one whose field 41 is "Ders" and field 42 is "True" is
' copied to all three targets at the same shown-row index. Each shown row also adds fields 3 to 6
' into running totals, which end up in a closing Toplam row. The list, Courses, the picker and
' Plan.BackColors stay aligned only because they are filled together, one row at a time.
Partial Friend Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds the course list, the course picker and ScheduleData.Courses from the record file,
    ''' but only when ScheduleData.IsLoaded is True. The count label at the end is set either way.
    ''' </summary>
    Public Sub LoadCourses(ByVal argument As String)
        'SUBE DERSLERIN LIST VIEW A YUKLENMESI
        'FilePath = sube dosyasının yolu
        If ScheduleData.IsLoaded = True Then
            ' These four running totals add up fields 3 to 6 of every shown record for the Toplam
            ' row. Because they are Short, a total past 32767 raises an overflow instead of
            ' wrapping.
            Dim total0 As Short = 0
            Dim total1 As Short = 0
            Dim total2 As Short = 0
            Dim total3 As Short = 0
            ' Both controls are emptied first, so calling the method again rebuilds them rather
            ' than appending a second copy of every course.
            AssignmentList2.Items.Clear()
            CourseComboBox.Items.Clear()
            Dim row As Object
            ' File number 1 is fixed, so it must not already be open when this runs. With
            ' 5000-byte records, record n starts at byte (n - 1) * 5000 + 1, so record 3 starts at
            ' byte 10001. FileOpen sits outside the Try, so if it fails there is nothing for the
            ' Finally to close.
            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
            Try
            ' Record 1 is the header. Its field 1 holds the course count that sizes Courses.
            FileGet(1, ScheduleData.CodeList, 1)
            ' CodeList is one shared buffer that every FileGet overwrites in full, so each value
            ' has to be taken out of it before the next read.
            ScheduleData.Plan.CourseCount = ScheduleData.CodeList.Names(1)
            ' When the count is 0 the array keeps its previous bounds. Since Courses(row) and
            ' Plan.BackColors(row) are indexed by shown row, the number of records that pass the filter
            ' must not exceed this count.
            If ScheduleData.Plan.CourseCount <> 0 Then ReDim ScheduleData.Courses(ScheduleData.Plan.CourseCount - 1)
            ' The Contains check keeps "Tümü" from being added twice when the method runs again.
            ' FilterCombo, unlike the two controls above, is not cleared, so its other entries
            ' stay as they are.
            If Not FilterCombo.Items.Contains("Tümü") Then FilterCombo.Items.Add("Tümü")
            Dim recordNo As Integer
            ' row counts shown courses and indexes the list, Courses and Plan.BackColors, while
            ' recordNo counts file records, so the two drift apart whenever a record is skipped.
            ' For example, if records 1 to 5 are read and only records 2 and 4 pass, those two
            ' records become rows 0 and 1.
            row = 0
            ' The loop starts again at record 1, so the header record is read a second time and
            ' goes through the same filter as every other record.
            recordNo = 1
            Dim days1Text, days3Text, days2Text, days0Text As String
            Dim current As String
            ' In Random mode, EOF turns True only after a FileGet has failed to read a whole
            ' record.
            Do Until EOF(1)
                FileGet(1, ScheduleData.CodeList, recordNo)
                ' Both fields are compared as text. A record that fails either test adds nothing
                ' to the list, Courses, the picker or the totals, and only moves recordNo on.
                If ScheduleData.CodeList.Names(41) = "Ders" And ScheduleData.CodeList.Names(42) = "True" Then
                    ' The item text is row + 1, which gives a 1-based number column even though
                    ' Courses is 0-based.
                    AssignmentList2.Items.Add(row + 1)
                    current = ScheduleData.CodeList.Names(1)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.CodeList.Names(1))
                    current = ScheduleData.CodeList.Names(3)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.CodeList.Names(2))
                    ' The fixed "Kod" column sits between field 2 and field 3, so the four values
                    ' after it land one column further right. The Toplam row relies on this
                    ' layout.
                    AssignmentList2.Items.Item(row).SubItems.Add("Kod")
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.CodeList.Names(3))
                    current = ScheduleData.CodeList.Names(4)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.CodeList.Names(4))
                    current = ScheduleData.CodeList.Names(5)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.CodeList.Names(5))
                    current = ScheduleData.CodeList.Names(6)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.CodeList.Names(6))
                    ' The same four fields also fill Starts(0) to Starts(3) and the per-row sum in
                    ' the last column, so one record feeds the totals, the table and Courses
                    ' alike.
                    total0 = total0 + ScheduleData.CodeList.Names(3)
                    total1 = total1 + ScheduleData.CodeList.Names(4)
                    total2 = total2 + ScheduleData.CodeList.Names(5)
                    total3 = total3 + ScheduleData.CodeList.Names(6)
                    ' All four day strings are reset for every record, so no text carries over
                    ' from the previous course.
                    days0Text = ""
                    days1Text = ""
                    days3Text = ""
                    days2Text = ""
                    current = ScheduleData.CodeList.Names(36)
                    ' When field 36 is 0, the first day string starts with the character 0, ahead
                    ' of any slot values. For example, field 36 = 0 with fields 7 and 8 set to 1
                    ' and 2 gives "01+2".
                    If ScheduleData.CodeList.Names(36) = 0 Then days0Text = 0

                    ' Fields 7 to 13 are the seven slots of the first day string. Each nonzero
                    ' slot is appended, followed by "+" only when the very next slot is also
                    ' nonzero. For example, slots 3, 4, 0, 0, 0, 0, 0 give "3+4".
                    current = ScheduleData.CodeList.Names(7)
                    If Not ScheduleData.CodeList.Names(7) = 0 Then
                        If Not ScheduleData.CodeList.Names(8) = 0 Then
                            days0Text = days0Text & ScheduleData.CodeList.Names(7) & "+"
                        Else : days0Text = days0Text & ScheduleData.CodeList.Names(7)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(8) = 0 Then
                        If Not ScheduleData.CodeList.Names(9) = 0 Then
                            days0Text = days0Text & ScheduleData.CodeList.Names(8) & "+"
                        Else : days0Text = days0Text & ScheduleData.CodeList.Names(8)
                        End If
                    End If

                    If Not ScheduleData.CodeList.Names(9) = 0 Then
                        If Not ScheduleData.CodeList.Names(10) = 0 Then
                            days0Text = days0Text & ScheduleData.CodeList.Names(9) & "+"
                        Else : days0Text = days0Text & ScheduleData.CodeList.Names(9)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(10) = 0 Then
                        If Not ScheduleData.CodeList.Names(11) = 0 Then
                            days0Text = days0Text & ScheduleData.CodeList.Names(10) & "+"
                        Else : days0Text = days0Text & ScheduleData.CodeList.Names(10)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(11) = 0 Then
                        If Not ScheduleData.CodeList.Names(12) = 0 Then
                            days0Text = days0Text & ScheduleData.CodeList.Names(11) & "+"
                        Else : days0Text = days0Text & ScheduleData.CodeList.Names(11)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(12) = 0 Then
                        If Not ScheduleData.CodeList.Names(13) = 0 Then
                            days0Text = days0Text & ScheduleData.CodeList.Names(12) & "+"
                        Else : days0Text = days0Text & ScheduleData.CodeList.Names(12)
                        End If
                    End If
                    ' The last slot of a group has no next slot inside the same group, so it is
                    ' appended without a "+" check. Field 14 already belongs to the second day
                    ' string.
                    If Not ScheduleData.CodeList.Names(13) = 0 Then days0Text = days0Text & ScheduleData.CodeList.Names(13)
                    ' Fields 14 to 20 build days1Text, the second day string, by the same rule as
                    ' fields 7 to 13.
                    If Not ScheduleData.CodeList.Names(14) = 0 Then
                        If Not ScheduleData.CodeList.Names(15) = 0 Then
                            days1Text = days1Text & ScheduleData.CodeList.Names(14) & "+"
                        Else : days1Text = days1Text & ScheduleData.CodeList.Names(14)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(15) = 0 Then
                        If Not ScheduleData.CodeList.Names(16) = 0 Then
                            days1Text = days1Text & ScheduleData.CodeList.Names(15) & "+"
                        Else : days1Text = days1Text & ScheduleData.CodeList.Names(15)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(16) = 0 Then
                        If Not ScheduleData.CodeList.Names(17) = 0 Then
                            days1Text = days1Text & ScheduleData.CodeList.Names(16) & "+"
                        Else : days1Text = days1Text & ScheduleData.CodeList.Names(16)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(17) = 0 Then
                        If Not ScheduleData.CodeList.Names(18) = 0 Then
                            days1Text = days1Text & ScheduleData.CodeList.Names(17) & "+"
                        Else : days1Text = days1Text & ScheduleData.CodeList.Names(17)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(18) = 0 Then
                        If Not ScheduleData.CodeList.Names(19) = 0 Then
                            days1Text = days1Text & ScheduleData.CodeList.Names(18) & "+"
                        Else : days1Text = days1Text & ScheduleData.CodeList.Names(18)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(19) = 0 Then
                        If Not ScheduleData.CodeList.Names(20) = 0 Then
                            days1Text = days1Text & ScheduleData.CodeList.Names(19) & "+"
                        Else : days1Text = days1Text & ScheduleData.CodeList.Names(19)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(20) = 0 Then
                        days1Text = days1Text & ScheduleData.CodeList.Names(20)
                    End If
                    ' Fields 21 to 27 build days2Text, the third day string, by the same rule.
                    If Not ScheduleData.CodeList.Names(21) = 0 Then
                        If Not ScheduleData.CodeList.Names(22) = 0 Then
                            days2Text = days2Text & ScheduleData.CodeList.Names(21) & "+"
                        Else : days2Text = days2Text & ScheduleData.CodeList.Names(21)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(22) = 0 Then
                        If Not ScheduleData.CodeList.Names(23) = 0 Then
                            days2Text = days2Text & ScheduleData.CodeList.Names(22) & "+"
                        Else : days2Text = days2Text & ScheduleData.CodeList.Names(22)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(23) = 0 Then
                        If Not ScheduleData.CodeList.Names(24) = 0 Then
                            days2Text = days2Text & ScheduleData.CodeList.Names(23) & "+"
                        Else : days2Text = days2Text & ScheduleData.CodeList.Names(23)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(24) = 0 Then
                        If Not ScheduleData.CodeList.Names(25) = 0 Then
                            days2Text = days2Text & ScheduleData.CodeList.Names(24) & "+"
                        Else : days2Text = days2Text & ScheduleData.CodeList.Names(24)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(25) = 0 Then
                        If Not ScheduleData.CodeList.Names(26) = 0 Then
                            days2Text = days2Text & ScheduleData.CodeList.Names(25) & "+"
                        Else : days2Text = days2Text & ScheduleData.CodeList.Names(25)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(26) = 0 Then
                        If Not ScheduleData.CodeList.Names(27) = 0 Then
                            days2Text = days2Text & ScheduleData.CodeList.Names(26) & "+"
                        Else : days2Text = days2Text & ScheduleData.CodeList.Names(26)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(27) = 0 Then
                        days2Text = days2Text & ScheduleData.CodeList.Names(27)
                    End If
                    ' Fields 28 to 34 build days3Text, the fourth day string, ending with field
                    ' 34, which is appended without a "+" check.
                    If Not ScheduleData.CodeList.Names(28) = 0 Then
                        If Not ScheduleData.CodeList.Names(29) = 0 Then
                            days3Text = days3Text & ScheduleData.CodeList.Names(28) & "+"
                        Else : days3Text = days3Text & ScheduleData.CodeList.Names(28)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(29) = 0 Then
                        If Not ScheduleData.CodeList.Names(30) = 0 Then
                            days3Text = days3Text & ScheduleData.CodeList.Names(29) & "+"
                        Else : days3Text = days3Text & ScheduleData.CodeList.Names(29)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(30) = 0 Then
                        If Not ScheduleData.CodeList.Names(31) = 0 Then
                            days3Text = days3Text & ScheduleData.CodeList.Names(30) & "+"
                        Else : days3Text = days3Text & ScheduleData.CodeList.Names(30)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(31) = 0 Then
                        If Not ScheduleData.CodeList.Names(32) = 0 Then
                            days3Text = days3Text & ScheduleData.CodeList.Names(31) & "+"
                        Else : days3Text = days3Text & ScheduleData.CodeList.Names(31)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(32) = 0 Then
                        If Not ScheduleData.CodeList.Names(33) = 0 Then
                            days3Text = days3Text & ScheduleData.CodeList.Names(32) & "+"
                        Else : days3Text = days3Text & ScheduleData.CodeList.Names(32)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(33) = 0 Then
                        If Not ScheduleData.CodeList.Names(34) = 0 Then
                            days3Text = days3Text & ScheduleData.CodeList.Names(33) & "+"
                        Else : days3Text = days3Text & ScheduleData.CodeList.Names(33)
                        End If
                    End If
                    If Not ScheduleData.CodeList.Names(34) = 0 Then
                        days3Text = days3Text & ScheduleData.CodeList.Names(34)
                    End If

                    ' The strings are added in the order days0Text to days3Text, so the four
                    ' columns follow the field groups 7-13, 14-20, 21-27 and 28-34.
                    AssignmentList2.Items.Item(row).SubItems.Add(days0Text)
                    AssignmentList2.Items.Item(row).SubItems.Add(days1Text)
                    AssignmentList2.Items.Item(row).SubItems.Add(days2Text)
                    AssignmentList2.Items.Item(row).SubItems.Add(days3Text)
                    ' Val reads each field as a Double and stops at the first character that
                    ' cannot be part of a number, so text with no leading digits counts as 0. For
                    ' example, fields 3 to 6 holding 2, 1, 0 and 1 give 4.
                    AssignmentList2.Items.Item(row).SubItems.Add(Val(ScheduleData.CodeList.Names(3)) + Val(ScheduleData.CodeList.Names(4)) + Val(ScheduleData.CodeList.Names(5)) + Val(ScheduleData.CodeList.Names(6)))
                    ' Initialize runs before any field is set. Days(0) to Days(3) then get fresh
                    ' Flags arrays below.
                    ScheduleData.Courses(row).Initialize()
                    ScheduleData.Courses(row).Index = row
                    ' Field 0 is kept as Title but is shown in no list column. Field 1 is both the
                    ' Subject and the text of the picker entry.
                    ScheduleData.Courses(row).Title = ScheduleData.CodeList.Names(0)
                    ScheduleData.Courses(row).Subject = ScheduleData.CodeList.Names(1)
                    ScheduleData.Courses(row).Teacher = ScheduleData.CodeList.Names(2)
                    current = ScheduleData.CodeList.Names(3)
                    ' Starts(0) to Starts(3) copy fields 3 to 6, and Ends(0) to Ends(3) copy
                    ' fields 36 to 39. Field 36 therefore both sets Ends(0) and decides the
                    ' leading 0 of the first day string.
                    ScheduleData.Courses(row).Starts(0) = ScheduleData.CodeList.Names(3)
                    current = ScheduleData.CodeList.Names(4)
                    ScheduleData.Courses(row).Starts(1) = ScheduleData.CodeList.Names(4)
                    current = ScheduleData.CodeList.Names(5)
                    ScheduleData.Courses(row).Starts(2) = ScheduleData.CodeList.Names(5)
                    current = ScheduleData.CodeList.Names(6)
                    ScheduleData.Courses(row).Starts(3) = ScheduleData.CodeList.Names(6)
                    current = ScheduleData.CodeList.Names(36)
                    ScheduleData.Courses(row).Ends(0) = ScheduleData.CodeList.Names(36)
                    ScheduleData.Courses(row).Ends(1) = ScheduleData.CodeList.Names(37)
                    ScheduleData.Courses(row).Ends(2) = ScheduleData.CodeList.Names(38)
                    ScheduleData.Courses(row).Ends(3) = ScheduleData.CodeList.Names(39)
                    ' Each Flags array gets ten Byte slots, indexes 0 to 9. Only slots 0 to 6 are
                    ' filled from the record, so slots 7 to 9 stay 0, and every copied value must
                    ' fit a Byte, from 0 to 255.
                    ScheduleData.Courses(row).Days(0).Flags = New Byte(9) {}
                    ScheduleData.Courses(row).Days(1).Flags = New Byte(9) {}
                    ScheduleData.Courses(row).Days(2).Flags = New Byte(9) {}
                    ScheduleData.Courses(row).Days(3).Flags = New Byte(9) {}
                    current = ScheduleData.CodeList.Names(7)
                    ScheduleData.Courses(row).Days(0).Flags(0) = ScheduleData.CodeList.Names(7)
                    current = ScheduleData.CodeList.Names(8)
                    ScheduleData.Courses(row).Days(0).Flags(1) = ScheduleData.CodeList.Names(8)
                    current = ScheduleData.CodeList.Names(9)
                    ScheduleData.Courses(row).Days(0).Flags(2) = ScheduleData.CodeList.Names(9)
                    current = ScheduleData.CodeList.Names(10)
                    ScheduleData.Courses(row).Days(0).Flags(3) = ScheduleData.CodeList.Names(10)
                    current = ScheduleData.CodeList.Names(11)
                    ScheduleData.Courses(row).Days(0).Flags(4) = ScheduleData.CodeList.Names(11)
                    ScheduleData.Courses(row).Days(0).Flags(5) = ScheduleData.CodeList.Names(12)
                    ScheduleData.Courses(row).Days(0).Flags(6) = ScheduleData.CodeList.Names(13)
                    ' Flag j of Days(d) comes from field 7 + 7 * d + j, so these flags follow the
                    ' same slot order as the day strings. For example, Days(2).Flags(3) is field 7
                    ' + 14 + 3 = 24.
                    ScheduleData.Courses(row).Days(1).Flags(0) = ScheduleData.CodeList.Names(14)
                    ScheduleData.Courses(row).Days(1).Flags(1) = ScheduleData.CodeList.Names(15)
                    ScheduleData.Courses(row).Days(1).Flags(2) = ScheduleData.CodeList.Names(16)
                    ScheduleData.Courses(row).Days(1).Flags(3) = ScheduleData.CodeList.Names(17)
                    ScheduleData.Courses(row).Days(1).Flags(4) = ScheduleData.CodeList.Names(18)
                    ScheduleData.Courses(row).Days(1).Flags(5) = ScheduleData.CodeList.Names(19)
                    ScheduleData.Courses(row).Days(1).Flags(6) = ScheduleData.CodeList.Names(20)
                    ScheduleData.Courses(row).Days(2).Flags(0) = ScheduleData.CodeList.Names(21)
                    ScheduleData.Courses(row).Days(2).Flags(1) = ScheduleData.CodeList.Names(22)
                    ScheduleData.Courses(row).Days(2).Flags(2) = ScheduleData.CodeList.Names(23)
                    ScheduleData.Courses(row).Days(2).Flags(3) = ScheduleData.CodeList.Names(24)
                    ScheduleData.Courses(row).Days(2).Flags(4) = ScheduleData.CodeList.Names(25)
                    ScheduleData.Courses(row).Days(2).Flags(5) = ScheduleData.CodeList.Names(26)
                    ScheduleData.Courses(row).Days(2).Flags(6) = ScheduleData.CodeList.Names(27)
                    ScheduleData.Courses(row).Days(3).Flags(0) = ScheduleData.CodeList.Names(28)
                    ScheduleData.Courses(row).Days(3).Flags(1) = ScheduleData.CodeList.Names(29)
                    ScheduleData.Courses(row).Days(3).Flags(2) = ScheduleData.CodeList.Names(30)
                    ScheduleData.Courses(row).Days(3).Flags(3) = ScheduleData.CodeList.Names(31)
                    ScheduleData.Courses(row).Days(3).Flags(4) = ScheduleData.CodeList.Names(32)
                    ScheduleData.Courses(row).Days(3).Flags(5) = ScheduleData.CodeList.Names(33)
                    ScheduleData.Courses(row).Days(3).Flags(6) = ScheduleData.CodeList.Names(34)
                    ' The tint comes from Plan.BackColors at the same shown row, so Plan.BackColors must have an
                    ' entry for every shown course.
                    ScheduleData.Courses(row).Tint = ScheduleData.Plan.BackColors(row).Tint
                    ' The picker lists subjects in the same order as Courses, so a picker index
                    ' equals a Courses index.
                    CourseComboBox.Items.Add(ScheduleData.Courses(row).Subject)
                    ' row advances only for shown records, so after the loop it equals N, the
                    ' number of courses shown.
                    row += 1
                End If
                ' recordNo advances for every record, shown or skipped, so each file record is
                ' read exactly once after the header.
                recordNo += 1
            Loop
            ' With N courses shown, this blank item at index N separates the courses from the
            ' totals. The totals item is then added at index N + 1, which row is advanced to
            ' match.
            AssignmentList2.Items.Add("")
            row += 1
            AssignmentList2.Items.Add("")
            ' Toplam falls under the field 1 column, and the two empty subitems fill the field 2
            ' and Kod columns, so each total lands under its own field 3 to 6 column.
            AssignmentList2.Items.Item(row).SubItems.Add("Toplam")
            AssignmentList2.Items.Item(row).SubItems.Add("")
            AssignmentList2.Items.Item(row).SubItems.Add("")
            AssignmentList2.Items.Item(row).SubItems.Add(total0)
            AssignmentList2.Items.Item(row).SubItems.Add(total1)
            AssignmentList2.Items.Item(row).SubItems.Add(total2)
            AssignmentList2.Items.Item(row).SubItems.Add(total3)
            Finally
                ' Closing in the Finally releases file number 1 even when a read or a conversion
                ' throws partway through, so a later call can open it again.
                FileClose(1)
            End Try
        End If
        ' The label shows the header's CourseCount, not the number of rows that passed the filter.
        ' When IsLoaded is False, it shows whatever CourseCount already held.
        Label6.Text = "Kayıtlı " & ScheduleData.Plan.CourseCount & "  ders bulunmaktadır."
    End Sub
End Class
