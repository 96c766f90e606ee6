' Answers yes/no questions about the boolean slot arrays held per row in ScheduleData, which is
' whether the slots next to a given slot, or next to a two-slot span, are set. It also clears a
' pair of slots, tests whether a class row has every weekday slot filled, and uploads files over
' the network. The neighbour checks only read state and depend on ScheduleData.Week.Count for
' their bounds. Each upload builds a remote name from the current time, GenerateRandomCode and a
' plan field.
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.PrinterObjectConstants
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.FileIO

Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math
Imports AxMSFlexGridLib
Imports Microsoft.VisualBasic.PowerPacks

Partial Friend Class TimetableForm
    Inherits Form


#Region "SCHEDULING"
    ''' <summary>
    ''' Checks the slot before and after a single slot. At slot 0 only m(1) is read, and at slot d
    ''' only m(d - 1). Any other slot must have m(slot + 1) in range.
    ''' </summary>
    Public Function HasFlagEitherSide(ByVal index As Integer, ByVal slot As Integer, ByVal firstSlot As Integer, ByVal secondSlot As Integer, ByVal code As String) As Boolean
        Dim found As Boolean = False
        If slot = 0 Then
            If ScheduleData.Assignments(index).Locks(1) = True Then found = True
        ElseIf slot = ScheduleData.Week.Count Then
            If ScheduleData.Assignments(index).Locks(ScheduleData.Week.Count - 1) = True Then found = True
        Else
            ' VB Or does not short-circuit, so both Locks(slot - 1) and Locks(slot + 1) are read
            ' every time. For slot 3 that means Locks(2) and Locks(4).
            If ScheduleData.Assignments(index).Locks(slot - 1) Or ScheduleData.Assignments(index).Locks(slot + 1) Then

                found = True

            End If
        End If
        Return found
    End Function

    ''' <summary>
    ''' Needs both neighbours of slot set in Assignments(index).Locks. At slot 0 or slot Week.Count
    ''' there is only one neighbour, so that one alone decides the result. For slot 3 it needs
    ''' Locks(2) and Locks(4).
    ''' </summary>
    Public Function HasFlagBothSides(ByVal index As Integer, ByVal slot As Integer, ByVal firstSlot As Integer, ByVal secondSlot As Integer, ByVal code As String) As Boolean
        Dim found As Boolean = False
        If slot = 0 Then
            If ScheduleData.Assignments(index).Locks(1) = True Then found = True
        ElseIf slot = ScheduleData.Week.Count Then
            If ScheduleData.Assignments(index).Locks(ScheduleData.Week.Count - 1) = True Then found = True
        Else
            If ScheduleData.Assignments(index).Locks(slot - 1) = True Then
                ' The check is nested, so Locks(slot + 1) is only read once Locks(slot - 1) is
                ' True.
                If ScheduleData.Assignments(index).Locks(slot + 1) = True Then
                    found = True
                End If
            End If

        End If
        Return found
    End Function
    ''' <summary>
    ''' Looks past a two-slot span starting at slot, skipping slot + 1. For slot 2 it reads
    ''' Branches(index).Marks(1) or Marks(4). Slot 0 reads only Marks(2). Slot Week.Count - 1 reads
    ''' only Marks(Week.Count - 2); with a 5-day week, slot 4 reads Marks(3).
    ''' </summary>
    Public Function HasOtherFlagEitherSide(ByVal index As Integer, ByVal slot As Integer, ByVal firstSlot As Integer, ByVal secondSlot As Integer, ByVal code As String) As Boolean
        Dim found As Boolean = False
        If slot = 0 Then
            If ScheduleData.Branches(index).Marks(2) = True Then found = True
        ElseIf slot = ScheduleData.Week.Count - 1 Then
            If ScheduleData.Branches(index).Marks(ScheduleData.Week.Count - 2) = True Then found = True
        Else
            If ScheduleData.Branches(index).Marks(slot - 1) Or ScheduleData.Branches(index).Marks(slot + 2) Then

                found = True
            End If
        End If
        Return found
    End Function

    ''' <summary>
    ''' This is the And form of HasOtherFlagEitherSide. Away from the ends, Marks(slot - 1) and
    ''' Marks(slot + 2) must both be True, so slot 2 needs Marks(1) and Marks(4).
    ''' </summary>
    Public Function HasOtherFlagBothSides(ByVal index As Integer, ByVal slot As Integer, ByVal firstSlot As Integer, ByVal secondSlot As Integer) As Boolean
        Dim found As Boolean = False
        If slot = 0 Then
            If ScheduleData.Branches(index).Marks(2) = True Then found = True
        ElseIf slot = ScheduleData.Week.Count - 1 Then
            If ScheduleData.Branches(index).Marks(ScheduleData.Week.Count - 2) = True Then found = True
        Else
            If ScheduleData.Branches(index).Marks(slot - 1) Then
                If ScheduleData.Branches(index).Marks(slot + 2) Then
                    found = True
                End If
            End If
        End If
        Return found
    End Function

    ''' <summary>
    ''' Like HasOtherFlagEitherSide but reads Assignments.m instead of Branches.r.
    ''' </summary>
    Public Function HasFlagEitherSideWide(ByVal index As Integer, ByVal slot As Integer, ByVal firstSlot As Integer, ByVal secondSlot As Integer) As Boolean
        Dim found As Boolean = False
        If slot = 0 Then
            If ScheduleData.Assignments(index).Locks(2) = True Then found = True
        ElseIf slot = ScheduleData.Week.Count - 1 Then
            If ScheduleData.Assignments(index).Locks(ScheduleData.Week.Count - 2) = True Then found = True
        Else
            ' For slot 1 this reads Locks(0) or Locks(3), and Or evaluates both.
            If ScheduleData.Assignments(index).Locks(slot - 1) Or ScheduleData.Assignments(index).Locks(slot + 2) Then

                found = True
            End If
        End If
        Return found
    End Function

    ''' <summary>
    ''' Away from the ends, both Locks(slot - 1) and Locks(slot + 2) must be True. At either end a
    ''' single Locks value decides, exactly as in HasFlagEitherSideWide.
    ''' </summary>
    Public Function HasFlagBothSidesWide(ByVal index As Integer, ByVal slot As Integer, ByVal firstSlot As Integer, ByVal secondSlot As Integer) As Boolean
        Dim found As Boolean = False
        If slot = 0 Then
            If ScheduleData.Assignments(index).Locks(2) = True Then found = True
        ElseIf slot = ScheduleData.Week.Count - 1 Then
            If ScheduleData.Assignments(index).Locks(ScheduleData.Week.Count - 2) = True Then found = True
        Else
            If ScheduleData.Assignments(index).Locks(slot - 1) = True Then
                If ScheduleData.Assignments(index).Locks(slot + 2) = True Then
                    found = True
                End If
            End If

        End If
        Return found
    End Function

    ''' <summary>
    ''' Resets both slots of a pair in both tables. -1 is the empty value for Assignments.k.
    ''' </summary>
    Public Sub ClearPairFlags(ByVal dayIndex As Integer, ByVal styleIndex As Integer, ByVal firstSlot As Integer, ByVal secondSlot As Integer)
        ' Branches is indexed by dayIndex and Assignments by styleIndex, so the two tables may be
        ' cleared at different rows. Both slots are reset in each array.
        ScheduleData.Branches(dayIndex).Marks(firstSlot) = False
        ScheduleData.Branches(dayIndex).Marks(secondSlot) = False
        ScheduleData.Branches(dayIndex).Names(firstSlot) = ""
        ScheduleData.Branches(dayIndex).Names(secondSlot) = ""
        ScheduleData.Branches(dayIndex).Labels(firstSlot) = ""
        ScheduleData.Branches(dayIndex).Labels(secondSlot) = ""
        ScheduleData.Assignments(styleIndex).Sizes(firstSlot) = -1
        ScheduleData.Assignments(styleIndex).Sizes(secondSlot) = -1
    End Sub

    Public Sub Placeholder()


    End Sub

    ''' <summary>
    ''' Walks Monday(0) to Monday(Week.Count - 1) of the class row and stops at the first False. If
    ''' Week.Count is 0, the loop never runs and the result is True.
    ''' </summary>
    Private Function AllCellsFilled(ByVal rowIndex As Integer) As Boolean

        Dim cell As Short
        Dim filled As Boolean = True

        For cell = 0 To CShort(ScheduleData.Week.Count - 1)

            If ScheduleData.ClassRows(rowIndex).Monday(cell) = False Then
                filled = False
                Exit For
            End If
        Next
        Return filled

    End Function
    Private Function GenerateRandomCode() As String

        Dim counter As Object = 0
        ' Digits occur twice in this 46-character table, so each digit is drawn twice as often as
        ' each letter.
        Dim chars As String = "0123456789ABCDEFGHIJKLMNOPRSTUVYZXWQ0123456789"
        Dim result As String
        Dim buffer(0) As Byte
        ' 256 Mod 46 is 26, so limit is 230. Accepting only bytes 0 to 229 gives each of the 46
        ' indexes exactly five byte values.
        Dim limit As Integer = 256 - (256 Mod chars.Length)
        Dim index As Object = ""
        result = ""
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider
            ' Counter runs from 0 through 10, so the result is always 11 characters long.
            While counter <= 10
                rng.GetBytes(buffer)
                ' Bytes of 230 or more are discarded and redrawn without advancing counter.
                If buffer(0) < limit Then
                    index = buffer(0) Mod chars.Length
                    result = result & chars.Chars(index)
                    counter = counter + 1
                End If
            End While
        End Using
        Return result

    End Function
    Private Sub UploadExcelFile(ByVal sourcePath As String, ByVal fileName As String)


        ' The remote name is long date, an underscore, long time, then the random code,
        ' Plan.Subject and fileName, with each part separated by a double underscore. The whole
        ' name goes through SanitizeFileName, but the "excels/" folder is added outside it. The
        ' random code keeps two uploads made in the same second from sharing a name.
        My.Computer.Network.UploadFile(sourcePath, My.Settings.FtpAddress + "excels/" + SanitizeFileName(Now.ToLongDateString + "_" + Now.ToLongTimeString + "__" + GenerateRandomCode() + "__" + ScheduleData.Plan.Subject + "__" + fileName), "uploader", "<FTP_PASSWORD>")


    End Sub
    Private Sub UploadPdfFile(ByVal sourcePath As String, ByVal fileName As String)


        ' This builds the same name as UploadExcelFile, only under the "pdfs/" folder.
        My.Computer.Network.UploadFile(sourcePath, My.Settings.FtpAddress + "pdfs/" + SanitizeFileName(Now.ToLongDateString + "_" + Now.ToLongTimeString + "__" + GenerateRandomCode() + "__" + ScheduleData.Plan.Subject + "__" + fileName), "uploader", "<FTP_PASSWORD>")


    End Sub
    ''' <summary>
    ''' The folder is "schedules/", and as in the other uploads, only the composed file name is
    ''' passed to SanitizeFileName.
    ''' </summary>
    Private Sub UploadHkksFile(ByVal sourcePath As String, ByVal fileName As String)


        ' Unlike the other uploads, this one uses Plan.Teacher and a single underscore before fileName.
        My.Computer.Network.UploadFile(sourcePath, My.Settings.FtpAddress + "schedules/" + SanitizeFileName(Now.ToLongDateString + "_" + Now.ToLongTimeString + "__" + GenerateRandomCode() + "__" + ScheduleData.Plan.Teacher + "_" + fileName), "uploader", "<FTP_PASSWORD>")


    End Sub

#End Region

End Class
