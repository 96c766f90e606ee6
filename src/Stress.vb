''' <summary>
''' Sets up a weekly timetable grid when the form loads, with a header row of ten numbered hour
''' columns and a first column of five day names. The close button shuts the form.
''' </summary>
Public Class Stress

    Private Sub Stress_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim j As Short

        ' Rows 0 to 5 cover the header row plus the five day rows.
        For j = 0 To 5            ' satır yüksekliği
            ScheduleGrid.RowHeight(j) = 750
        Next

        ' Column 0 is wider because it holds the day names.
        ScheduleGrid.ColWidth(0) = 1500    ' sütun genişliği
        For j = 1 To 10
            ScheduleGrid.ColWidth(j) = 1000    ' sütun genişliği
        Next

        For j = 1 To 10                 ' ilk satırı doldur
            ' For example, column 3 gets the header "3. Saat".
            ScheduleGrid.TextMatrix(0, j) = j & ". Saat"
        Next j

        ScheduleGrid.TextMatrix(1, 0) = "Pazartesi"    ' ilk  sütunu doldur...
        ScheduleGrid.TextMatrix(2, 0) = "Salı"
        ScheduleGrid.TextMatrix(3, 0) = "Çarşamba"
        ScheduleGrid.TextMatrix(4, 0) = "Perşembe"
        ScheduleGrid.TextMatrix(5, 0) = "Cuma"
    End Sub

    Private Sub Stress_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged

    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to CloseButton.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        Close()

    End Sub

End Class
