Partial Friend Class TimetableForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds the course list, the course picker and ScheduleData.DayGroups from the record file,
    ''' but only when ScheduleData.IsLoaded is True. The count label at the end is set either way.
    ''' </summary>
    Public Sub LoadCourses(ByVal argument As String)
        'SUBE DERSLERIN LIST VIEW A YUKLENMESI
        'FilePath = sube dosyasının yolu
        If ScheduleData.IsLoaded = True Then
            ' The four column totals are Short and are added to by implicit conversion of the
            ' record fields. A field that does not convert throws, and a sum above 32767
            ' overflows.
            Dim total0 As Short = 0
            Dim total1 As Short = 0
            Dim total2 As Short = 0
            Dim total3 As Short = 0
            AssignmentList2.Items.Clear()
            CourseComboBox.Items.Clear()
            Dim row As Object
            ' File number 1 is fixed, so no other file may be open under number 1 while this runs.
            ' Every record, header included, is 5000 bytes.
            FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
            ' Record 1 is the header. Its field 1 holds the course count that sizes DayGroups.
            FileGet(1, ScheduleData.box, 1)
            ScheduleData.Plan.g = ScheduleData.box.bpl(1)
            ' When the count is 0 the array keeps its previous bounds. Since DayGroups(row) and
            ' Plan.t(row) are indexed by shown row, the number of records that pass the filter
            ' must not exceed this count.
            If ScheduleData.Plan.g <> 0 Then ReDim ScheduleData.DayGroups(ScheduleData.Plan.g - 1)
            FilterCombo.Items.Add("Tümü")
            Dim recordNo As Integer
            row = 0
            ' The scan starts again at record 1, so the header is also tested by the filter below.
            recordNo = 1
            Dim days1Text, days3Text, days2Text, days0Text As String
            Dim current As String
            Do Until EOF(1)
                FileGet(1, ScheduleData.box, recordNo)
                ' Only records whose field 41 is exactly "Ders" and whose field 42 is exactly
                ' "True" become rows. Skipped records do not advance row, so row counts shown
                ' courses, not file records.
                If ScheduleData.box.bpl(41) = "Ders" And ScheduleData.box.bpl(42) = "True" Then
                    ' The first column is a 1-based running number, not the record number.
                    AssignmentList2.Items.Add(row + 1)
                    current = ScheduleData.box.bpl(1)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.box.bpl(1))
                    current = ScheduleData.box.bpl(3)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.box.bpl(2))
                    AssignmentList2.Items.Item(row).SubItems.Add("Kod")
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.box.bpl(3))
                    current = ScheduleData.box.bpl(4)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.box.bpl(4))
                    current = ScheduleData.box.bpl(5)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.box.bpl(5))
                    current = ScheduleData.box.bpl(6)
                    AssignmentList2.Items.Item(row).SubItems.Add(ScheduleData.box.bpl(6))
                    ' Fields 3 to 6 are the period counts. The same fields fill columns 4 to 7 and
                    ' Starts(0..3), so these totals line up under those columns in the last row.
                    total0 = total0 + ScheduleData.box.bpl(3)
                    total1 = total1 + ScheduleData.box.bpl(4)
                    total2 = total2 + ScheduleData.box.bpl(5)
                    total3 = total3 + ScheduleData.box.bpl(6)
                    days0Text = ""
                    days1Text = ""
                    days3Text = ""
                    days2Text = ""
                    current = ScheduleData.box.bpl(36)
                    If ScheduleData.box.bpl(36) = 0 Then days0Text = 0

                    ' Fields 7 to 13 build the first day-group text. Each nonzero slot is
                    ' appended, and a "+" follows it only when the next slot is also nonzero. For
                    ' example, 2, 2, 1, 0, 0, 0, 0 gives "2+2+1".
                    current = ScheduleData.box.bpl(7)
                    If Not ScheduleData.box.bpl(7) = 0 Then
                        If Not ScheduleData.box.bpl(8) = 0 Then
                            days0Text = days0Text & ScheduleData.box.bpl(7) & "+"
                        Else : days0Text = days0Text & ScheduleData.box.bpl(7)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(8) = 0 Then
                        If Not ScheduleData.box.bpl(9) = 0 Then
                            days0Text = days0Text & ScheduleData.box.bpl(8) & "+"
                        Else : days0Text = days0Text & ScheduleData.box.bpl(8)
                        End If
                    End If

                    If Not ScheduleData.box.bpl(9) = 0 Then
                        If Not ScheduleData.box.bpl(10) = 0 Then
                            days0Text = days0Text & ScheduleData.box.bpl(9) & "+"
                        Else : days0Text = days0Text & ScheduleData.box.bpl(9)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(10) = 0 Then
                        If Not ScheduleData.box.bpl(11) = 0 Then
                            days0Text = days0Text & ScheduleData.box.bpl(10) & "+"
                        Else : days0Text = days0Text & ScheduleData.box.bpl(10)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(11) = 0 Then
                        If Not ScheduleData.box.bpl(12) = 0 Then
                            days0Text = days0Text & ScheduleData.box.bpl(11) & "+"
                        Else : days0Text = days0Text & ScheduleData.box.bpl(11)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(12) = 0 Then
                        If Not ScheduleData.box.bpl(13) = 0 Then
                            days0Text = days0Text & ScheduleData.box.bpl(12) & "+"
                        Else : days0Text = days0Text & ScheduleData.box.bpl(12)
                        End If
                    End If
                    ' Field 13 is the last slot of the group, so no separator check follows it.
                    If Not ScheduleData.box.bpl(13) = 0 Then days0Text = days0Text & ScheduleData.box.bpl(13)
                    ' Fields 14 to 20 build the second group text by the same rule.
                    If Not ScheduleData.box.bpl(14) = 0 Then
                        If Not ScheduleData.box.bpl(15) = 0 Then
                            days1Text = days1Text & ScheduleData.box.bpl(14) & "+"
                        Else : days1Text = days1Text & ScheduleData.box.bpl(14)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(15) = 0 Then
                        If Not ScheduleData.box.bpl(16) = 0 Then
                            days1Text = days1Text & ScheduleData.box.bpl(15) & "+"
                        Else : days1Text = days1Text & ScheduleData.box.bpl(15)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(16) = 0 Then
                        If Not ScheduleData.box.bpl(17) = 0 Then
                            days1Text = days1Text & ScheduleData.box.bpl(16) & "+"
                        Else : days1Text = days1Text & ScheduleData.box.bpl(16)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(17) = 0 Then
                        If Not ScheduleData.box.bpl(18) = 0 Then
                            days1Text = days1Text & ScheduleData.box.bpl(17) & "+"
                        Else : days1Text = days1Text & ScheduleData.box.bpl(17)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(18) = 0 Then
                        If Not ScheduleData.box.bpl(19) = 0 Then
                            days1Text = days1Text & ScheduleData.box.bpl(18) & "+"
                        Else : days1Text = days1Text & ScheduleData.box.bpl(18)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(19) = 0 Then
                        If Not ScheduleData.box.bpl(20) = 0 Then
                            days1Text = days1Text & ScheduleData.box.bpl(19) & "+"
                        Else : days1Text = days1Text & ScheduleData.box.bpl(19)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(20) = 0 Then
                        days1Text = days1Text & ScheduleData.box.bpl(20)
                    End If
                    ' Fields 21 to 27 build the third group text by the same rule.
                    If Not ScheduleData.box.bpl(21) = 0 Then
                        If Not ScheduleData.box.bpl(22) = 0 Then
                            days2Text = days2Text & ScheduleData.box.bpl(21) & "+"
                        Else : days2Text = days2Text & ScheduleData.box.bpl(21)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(22) = 0 Then
                        If Not ScheduleData.box.bpl(23) = 0 Then
                            days2Text = days2Text & ScheduleData.box.bpl(22) & "+"
                        Else : days2Text = days2Text & ScheduleData.box.bpl(22)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(23) = 0 Then
                        If Not ScheduleData.box.bpl(24) = 0 Then
                            days2Text = days2Text & ScheduleData.box.bpl(23) & "+"
                        Else : days2Text = days2Text & ScheduleData.box.bpl(23)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(24) = 0 Then
                        If Not ScheduleData.box.bpl(25) = 0 Then
                            days2Text = days2Text & ScheduleData.box.bpl(24) & "+"
                        Else : days2Text = days2Text & ScheduleData.box.bpl(24)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(25) = 0 Then
                        If Not ScheduleData.box.bpl(26) = 0 Then
                            days2Text = days2Text & ScheduleData.box.bpl(25) & "+"
                        Else : days2Text = days2Text & ScheduleData.box.bpl(25)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(26) = 0 Then
                        If Not ScheduleData.box.bpl(27) = 0 Then
                            days2Text = days2Text & ScheduleData.box.bpl(26) & "+"
                        Else : days2Text = days2Text & ScheduleData.box.bpl(26)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(27) = 0 Then
                        days2Text = days2Text & ScheduleData.box.bpl(27)
                    End If
                    ' Fields 28 to 34 build the fourth group text by the same rule.
                    If Not ScheduleData.box.bpl(28) = 0 Then
                        If Not ScheduleData.box.bpl(29) = 0 Then
                            days3Text = days3Text & ScheduleData.box.bpl(28) & "+"
                        Else : days3Text = days3Text & ScheduleData.box.bpl(28)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(29) = 0 Then
                        If Not ScheduleData.box.bpl(30) = 0 Then
                            days3Text = days3Text & ScheduleData.box.bpl(29) & "+"
                        Else : days3Text = days3Text & ScheduleData.box.bpl(29)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(30) = 0 Then
                        If Not ScheduleData.box.bpl(31) = 0 Then
                            days3Text = days3Text & ScheduleData.box.bpl(30) & "+"
                        Else : days3Text = days3Text & ScheduleData.box.bpl(30)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(31) = 0 Then
                        If Not ScheduleData.box.bpl(32) = 0 Then
                            days3Text = days3Text & ScheduleData.box.bpl(31) & "+"
                        Else : days3Text = days3Text & ScheduleData.box.bpl(31)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(32) = 0 Then
                        If Not ScheduleData.box.bpl(33) = 0 Then
                            days3Text = days3Text & ScheduleData.box.bpl(32) & "+"
                        Else : days3Text = days3Text & ScheduleData.box.bpl(32)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(33) = 0 Then
                        If Not ScheduleData.box.bpl(34) = 0 Then
                            days3Text = days3Text & ScheduleData.box.bpl(33) & "+"
                        Else : days3Text = days3Text & ScheduleData.box.bpl(33)
                        End If
                    End If
                    If Not ScheduleData.box.bpl(34) = 0 Then
                        days3Text = days3Text & ScheduleData.box.bpl(34)
                    End If

                    ' The four group texts go into the columns after the period counts, in group
                    ' order 0, 1, 2, 3.
                    AssignmentList2.Items.Item(row).SubItems.Add(days0Text)
                    AssignmentList2.Items.Item(row).SubItems.Add(days1Text)
                    AssignmentList2.Items.Item(row).SubItems.Add(days2Text)
                    AssignmentList2.Items.Item(row).SubItems.Add(days3Text)
                    ' The row total uses Val, which reads a leading number and gives 0 for text
                    ' without one. Fields 3 to 6 of "4", "2", "0", "1" give 7.
                    AssignmentList2.Items.Item(row).SubItems.Add(Val(ScheduleData.box.bpl(3)) + Val(ScheduleData.box.bpl(4)) + Val(ScheduleData.box.bpl(5)) + Val(ScheduleData.box.bpl(6)))
                    ScheduleData.DayGroups(row).Initialize()
                    ' Index is the shown row position, not the record number.
                    ScheduleData.DayGroups(row).Index = row
                    ScheduleData.DayGroups(row).Title = ScheduleData.box.bpl(0)
                    ScheduleData.DayGroups(row).Subject = ScheduleData.box.bpl(1)
                    ScheduleData.DayGroups(row).Teacher = ScheduleData.box.bpl(2)
                    current = ScheduleData.box.bpl(3)
                    ScheduleData.DayGroups(row).Starts(0) = ScheduleData.box.bpl(3)
                    current = ScheduleData.box.bpl(4)
                    ScheduleData.DayGroups(row).Starts(1) = ScheduleData.box.bpl(4)
                    current = ScheduleData.box.bpl(5)
                    ScheduleData.DayGroups(row).Starts(2) = ScheduleData.box.bpl(5)
                    current = ScheduleData.box.bpl(6)
                    ScheduleData.DayGroups(row).Starts(3) = ScheduleData.box.bpl(6)
                    current = ScheduleData.box.bpl(36)
                    ' Ends come from fields 36 to 39, one for each of the four groups.
                    ScheduleData.DayGroups(row).Ends(0) = ScheduleData.box.bpl(36)
                    ScheduleData.DayGroups(row).Ends(1) = ScheduleData.box.bpl(37)
                    ScheduleData.DayGroups(row).Ends(2) = ScheduleData.box.bpl(38)
                    ScheduleData.DayGroups(row).Ends(3) = ScheduleData.box.bpl(39)
                    ' Each group gets 10 bytes, but only indices 0 to 6 are filled below, so 7 to
                    ' 9 stay 0. Storing a field into a Byte throws unless it converts to a whole
                    ' number from 0 to 255.
                    ScheduleData.DayGroups(row).Days(0).bpq = New Byte(9) {}
                    ScheduleData.DayGroups(row).Days(1).bpq = New Byte(9) {}
                    ScheduleData.DayGroups(row).Days(2).bpq = New Byte(9) {}
                    ScheduleData.DayGroups(row).Days(3).bpq = New Byte(9) {}
                    current = ScheduleData.box.bpl(7)
                    ' The slot order here matches the text built above. Group g, slot s comes from
                    ' field 7 + 7*g + s, so group 2, slot 3 is field 24.
                    ScheduleData.DayGroups(row).Days(0).bpq(0) = ScheduleData.box.bpl(7)
                    current = ScheduleData.box.bpl(8)
                    ScheduleData.DayGroups(row).Days(0).bpq(1) = ScheduleData.box.bpl(8)
                    current = ScheduleData.box.bpl(9)
                    ScheduleData.DayGroups(row).Days(0).bpq(2) = ScheduleData.box.bpl(9)
                    current = ScheduleData.box.bpl(10)
                    ScheduleData.DayGroups(row).Days(0).bpq(3) = ScheduleData.box.bpl(10)
                    current = ScheduleData.box.bpl(11)
                    ScheduleData.DayGroups(row).Days(0).bpq(4) = ScheduleData.box.bpl(11)
                    ScheduleData.DayGroups(row).Days(0).bpq(5) = ScheduleData.box.bpl(12)
                    ScheduleData.DayGroups(row).Days(0).bpq(6) = ScheduleData.box.bpl(13)
                    ScheduleData.DayGroups(row).Days(1).bpq(0) = ScheduleData.box.bpl(14)
                    ScheduleData.DayGroups(row).Days(1).bpq(1) = ScheduleData.box.bpl(15)
                    ScheduleData.DayGroups(row).Days(1).bpq(2) = ScheduleData.box.bpl(16)
                    ScheduleData.DayGroups(row).Days(1).bpq(3) = ScheduleData.box.bpl(17)
                    ScheduleData.DayGroups(row).Days(1).bpq(4) = ScheduleData.box.bpl(18)
                    ScheduleData.DayGroups(row).Days(1).bpq(5) = ScheduleData.box.bpl(19)
                    ScheduleData.DayGroups(row).Days(1).bpq(6) = ScheduleData.box.bpl(20)
                    ScheduleData.DayGroups(row).Days(2).bpq(0) = ScheduleData.box.bpl(21)
                    ScheduleData.DayGroups(row).Days(2).bpq(1) = ScheduleData.box.bpl(22)
                    ScheduleData.DayGroups(row).Days(2).bpq(2) = ScheduleData.box.bpl(23)
                    ScheduleData.DayGroups(row).Days(2).bpq(3) = ScheduleData.box.bpl(24)
                    ScheduleData.DayGroups(row).Days(2).bpq(4) = ScheduleData.box.bpl(25)
                    ScheduleData.DayGroups(row).Days(2).bpq(5) = ScheduleData.box.bpl(26)
                    ScheduleData.DayGroups(row).Days(2).bpq(6) = ScheduleData.box.bpl(27)
                    ScheduleData.DayGroups(row).Days(3).bpq(0) = ScheduleData.box.bpl(28)
                    ScheduleData.DayGroups(row).Days(3).bpq(1) = ScheduleData.box.bpl(29)
                    ScheduleData.DayGroups(row).Days(3).bpq(2) = ScheduleData.box.bpl(30)
                    ScheduleData.DayGroups(row).Days(3).bpq(3) = ScheduleData.box.bpl(31)
                    ScheduleData.DayGroups(row).Days(3).bpq(4) = ScheduleData.box.bpl(32)
                    ScheduleData.DayGroups(row).Days(3).bpq(5) = ScheduleData.box.bpl(33)
                    ScheduleData.DayGroups(row).Days(3).bpq(6) = ScheduleData.box.bpl(34)
                    ' The tint comes from Plan.t at the same shown row, so Plan.t must have an
                    ' entry for every shown course.
                    ScheduleData.DayGroups(row).Tint = ScheduleData.Plan.t(row).a
                    ' The picker lists subjects in the same order as DayGroups, so a picker index
                    ' equals a DayGroups index.
                    CourseComboBox.Items.Add(ScheduleData.DayGroups(row).Subject)
                    row += 1
                End If
                recordNo += 1
            Loop
            ' After the loop, row equals the number of course rows. This blank spacer is added at
            ' that index, and the totals row goes at the next index.
            AssignmentList2.Items.Add("")
            row += 1
            AssignmentList2.Items.Add("")
            ' "Toplam" sits in the second column and the three text columns stay empty, so total0
            ' to total3 fall under the four period-count columns.
            AssignmentList2.Items.Item(row).SubItems.Add("Toplam")
            AssignmentList2.Items.Item(row).SubItems.Add("")
            AssignmentList2.Items.Item(row).SubItems.Add("")
            AssignmentList2.Items.Item(row).SubItems.Add(total0)
            AssignmentList2.Items.Item(row).SubItems.Add(total1)
            AssignmentList2.Items.Item(row).SubItems.Add(total2)
            AssignmentList2.Items.Item(row).SubItems.Add(total3)
            FileClose(1)
        End If
        ' The label shows the header count, not the number of rows that passed the filter, so the
        ' two can differ.
        Label6.Text = "Kayıtlı " & ScheduleData.Plan.g & "  ders bulunmaktadır."
    End Sub
End Class
