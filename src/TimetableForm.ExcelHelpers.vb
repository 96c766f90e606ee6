Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a 1-based column number into its Excel column letters, for the column part of an
    ''' A1 address: 1 gives "A", 26 "Z", 27 "AA", 30 "AD".
    ''' </summary>
    Private Function harferibul(ByVal sutun As Integer) As String
        Dim harfler As String = ""
        Dim kalan As Integer
        Do While sutun > 0
            kalan = (sutun - 1) Mod 26
            harfler = Chr(65 + kalan) & harfler
            sutun = (sutun - 1) \ 26
        Loop
        Return harfler
    End Function

    ''' <summary>
    ''' Lets go of an Excel object once the workbook is closed and Excel has quit. The Excel
    ''' classes here are plain stand-ins, so there is no COM reference to release; the caller's
    ''' variable is simply set to Nothing.
    ''' </summary>
    Private Sub KillExcel(ByRef nesne As Object)
        nesne = Nothing
    End Sub

    ''' <summary>
    ''' True when the distribution is finished: every assignment has all of its lessons placed
    ''' (RunDistribution marks an assignment Visible once its placed count reaches its lesson
    ''' count).
    ''' </summary>
    Private Function AllAssignmentsPlaced() As Boolean
        Dim index As Short
        For index = 0 To ScheduleData.Plan.AssignmentCount - 1
            If ScheduleData.Assignments(index).Visible = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The program version sent with the usage form (FillWebForm).
    ''' </summary>
    Private Function ProgramVersion() As String
        Return Application.ProductVersion
    End Function
End Class
