Public Class form_report_after
    Public Sub New()

        ' Bu, Windows Form Konstrüktörü tarafından gerekli olan çağrıdır.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra ilk ilklendirmeyi yapın.

    End Sub

    Private Sub form_report_after_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        TimetableForm.Instance.ScheduleGrid.Col = 1
        TimetableForm.Instance.ScheduleGrid.Row = 10
        TimetableForm.Instance.ScheduleGrid.CellBackColor = ColorTranslator.FromOle(QBColor(4))
        Me.Show()
        ' The lists are read here, so they must already be filled before the form loads.
        If BranchList.Items.Count = 0 And TeacherList.Items.Count = 0 Then
            MsgBox("İdeal bir program oluşturuldu!")
        End If
        ' If the box is already unchecked, no CheckedChanged event fires and the grid is left as
        ' it is.
        ShowAllCheckBox.Checked = False
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ScheduleData.KeepSearching = False

        'Kapatıyor
        Me.Close()
        TimetableForm.Instance.ApplyMode(0)
    End Sub

    Private Sub BranchList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BranchList.Click
        Dim s, q As Short

        ' The selected row's index is used directly as an index into ScheduleData.BranchConflicts, so
        ' BranchList must be filled in the same order as that array. This assumes an item is
        ' selected.
        q = BranchList.SelectedItems.Item(0).Index
        ' Every slot up to MaxLoad is scanned, and only the hours flagged by Flags are
        ' painted.
        For s = 0 To ScheduleData.Plan.MaxLoad - 1
            If ScheduleData.BranchConflicts(q).Flags(s) Then
                ' Grid columns are offset by two from the owner index, so owner 0 paints column 2.
                ' The row is the mapped hour plus one.
                TimetableForm.Instance.ScheduleGrid.Col = ScheduleData.BranchConflicts(q).EndMinute + 2
                TimetableForm.Instance.ScheduleGrid.Row = ScheduleData.ToColumn(CByte(ScheduleData.BranchConflicts(q).Weights(s))) + 1

                ' QBColor(4) is red in the VB palette. FromOle turns it into a .NET Color for the
                ' grid.
                TimetableForm.Instance.ScheduleGrid.CellBackColor = ColorTranslator.FromOle(QBColor(4))
            End If
        Next
    End Sub

    Private Sub ShowAllCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowAllCheckBox.CheckedChanged
        If ShowAllCheckBox.Checked Then
            Dim i As Short
            Dim c As Short
            Dim r As Short
            For r = 0 To BranchList.Items.Count - 1
                c = Me.BranchList.Items(r).Index
                For i = 0 To ScheduleData.Plan.MaxLoad - 1
                    If ScheduleData.BranchConflicts(c).Flags(i) = True Then
                        TimetableForm.Instance.ScheduleGrid.Col = ScheduleData.BranchConflicts(c).EndMinute + 2
                        TimetableForm.Instance.ScheduleGrid.Row = ScheduleData.ToColumn(CByte(ScheduleData.BranchConflicts(c).Weights(i))) + 1

                        TimetableForm.Instance.ScheduleGrid.CellBackColor = ColorTranslator.FromOle(QBColor(4))

                    End If
                Next
            Next
            ' Teacher rows index TeacherConflicts, while branch rows index BranchConflicts. The two lists
            ' must not be swapped.
            For r = 0 To TeacherList.Items.Count - 1
                c = Me.TeacherList.Items(r).Index
                For i = 0 To ScheduleData.Plan.MaxLoad - 1
                    If ScheduleData.TeacherConflicts(c).Flags(i) = True Then
                        TimetableForm.Instance.ScheduleGrid.Col = ScheduleData.TeacherConflicts(c).EndMinute + 2
                        TimetableForm.Instance.ScheduleGrid.Row = ScheduleData.ToColumn(CByte(ScheduleData.TeacherConflicts(c).Weights(i))) + 1

                        TimetableForm.Instance.ScheduleGrid.CellBackColor = ColorTranslator.FromOle(QBColor(4))
                    End If
                Next
            Next
        Else
            ' Unchecking does not clear individual cells. The whole grid is redrawn through
            ' ApplyMode(4).
            TimetableForm.Instance.ApplyMode(4)
        End If

    End Sub

    Private Sub TeacherList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeacherList.Click

        Dim i As Short
        Dim c As Short

        ' Same index contract as the branch list, but against TeacherConflicts.
        c = Me.TeacherList.SelectedItems.Item(0).Index
        For i = 0 To ScheduleData.Plan.MaxLoad - 1
            If ScheduleData.TeacherConflicts(c).Flags(i) = True Then
                TimetableForm.Instance.ScheduleGrid.Col = ScheduleData.TeacherConflicts(c).EndMinute + 2
                TimetableForm.Instance.ScheduleGrid.Row = ScheduleData.ToColumn(CByte(ScheduleData.TeacherConflicts(c).Weights(i))) + 1

                TimetableForm.Instance.ScheduleGrid.CellBackColor = ColorTranslator.FromOle(QBColor(4))
            End If
        Next
    End Sub

    Private Sub form_report_after_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub

    Private Sub form_report_after_FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub

    Private Sub TeacherList_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles TeacherList.ChangeUICues

    End Sub

    Private Sub FindBetterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindBetterButton.Click
        If ScheduleData.IsDistributed Then
            ' KeepSearching is set to True here, whereas the close button sets it to False.
            ScheduleData.KeepSearching = True

            Me.Close()
        Else
            ScheduleData.KeepSearching = True

            Me.Close()
        End If

        TimetableForm.Instance.ApplyMode(4)
        TimetableForm.Instance.OverrideCheckBox.Checked = False
    End Sub

    Private Sub ButtonPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ButtonPanel.Paint

    End Sub

    Private Sub TeacherList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TeacherList.SelectedIndexChanged

    End Sub

    Private Sub BranchList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranchList.SelectedIndexChanged

    End Sub

    Private Sub BranchList_TabIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranchList.TabIndexChanged

    End Sub
End Class
