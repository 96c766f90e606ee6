' Keeps three groups of seven hour-split combo boxes consistent with each group's weekly total,
' lays out the class timetable grid, and checks whether a teacher assignment can take a range of
' hours. For each group, a total handler resets the seven slots and offers 1 or 2 hours in the
' first slot. Each slot handler then re-sums the chosen slots and opens the next slot, with
' options bounded by the remaining hours, the previous slot's value and _maxHoursPerDay. It also
' closes the rest once the total is met and rewrites a plus-joined summary and a block count.
' FillScheduleGrid labels days, hours and class columns from ScheduleData before asking it to
' render, and the two check functions read the same ScheduleData arrays and report failure through
' a ByRef message.
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Globalization.CultureInfo
Imports System.Math
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class TimetableForm
    Inherits System.Windows.Forms.Form

#Region "Sınıf Program kısmı"
#Region "Select Index Change - Text Change Events"
    ''' <summary>
    ''' Runs when any of the seven group-1 slots changes selection. It resets every slot after the
    ''' changed one, walks slots 0 through Index summing the enabled ones, and opens at most one new
    ''' slot before stopping. ElectiveHours receives Index + 1, the changed slot's position counted
    ''' from one, so choosing in slot 2 shows 3.
    ''' </summary>
    Private Sub OnGroup1SlotChanged(ByVal sdf As System.Object, ByVal e As System.EventArgs) Handles CategorySelectors.SelectedIndexChanged
        ' GetIndex maps the sending combo back to its position 0 to 6 in the CategorySelectors
        ' control array.
        Dim Index As Short = CategorySelectors.GetIndex(sdf)
        Dim fg, k, kk, alt_toplam As Integer
        Dim o As Short
        ' Later slots are cleared first because their option lists were built from the value that
        ' just changed. Setting SelectedIndex to -1 on a slot that had a selection raises that
        ' slot's SelectedIndexChanged, which re-enters this handler for it. For Index 6 this loop
        ' runs zero times.
        For fg = Index + 1 To 6
            CategorySelectors(fg).SelectedIndex = -1
            ' Disabled slots are skipped in the walk below, so they add nothing to o even if their
            ' text is left over.
            CategorySelectors(fg).Enabled = False
        Next fg
        ' o starts at zero on every call and is rebuilt from the slots' current texts; no running
        ' total survives between events.
        For k = 0 To Index
            If CategorySelectors(k).Enabled = True Then
                o = o + Val(CategorySelectors(k).Text)
                ' Slot k + 1 exists only for k up to 5; slot 6 has no successor.
                If k + 1 < 7 Then
                    '-----------------------------------seçilen combobox başka combodan etkilenmemişse
                    If CategorySelectors(k + 1).Enabled = False Then
                        '-------------------başkalarından etkilenmeyen combolar
                        If o < Val(ClassCountComboBox.Text) Then
                            ' Reached only when the next slot is still closed and hours remain,
                            ' which on a fresh change is the slot right after Index.
                            CategorySelectors(k + 1).Items.Clear()
                            ' alt_toplam sums the texts of slots 0 to k whether enabled or not;
                            ' Val of an empty text is 0, so unchosen slots add nothing.
                            alt_toplam = 0
                            For kk = 0 To k
                                alt_toplam = alt_toplam + Val(CategorySelectors(kk).Text)
                            Next
                            ' Options run from 1 to the hours still unassigned and stop at the
                            ' first value above _maxHoursPerDay or above slot k's value, so a
                            ' later slot never exceeds an earlier one. Example: total 5 with slot
                            ' 0 set to 2 leaves 3, and the list stops after 2.
                            For kk = 1 To (Val(ClassCountComboBox.Text) - alt_toplam)
                                ' A later day may not exceed the previous day or _maxHoursPerDay.
                                ' Continuing the example, the cap of 2 leaves the options 1 and 2.
                                ' _maxHoursPerDay is 2, so no block is longer than 2 hours.
                                If kk > _maxHoursPerDay Or kk > Val(CategorySelectors(k).Text) Then
                                    Exit For
                                End If

                                ' Str puts a leading space before a non-negative number, so these
                                ' items read " 1", " 2", unlike the CStr items of slot 0; Val
                                ' ignores the space when they are summed.
                                CategorySelectors(k + 1).Items.Add(Str(kk))
                            Next kk
                            ' Enabling and leaving the loop here means one change opens exactly
                            ' one next slot; the user must choose in it to open the one after.
                            CategorySelectors(k + 1).Enabled = True
                            Exit For
                        End If
                    End If
                    ' Applies when the next slot was already open, that is for k below Index; with
                    ' k + 1 < 6, k stops at 4.
                    If k + 1 < 6 Then
                        '-----------------------------------etkilenmemiş comboların ardından gelen diğer comboları disable yapar.
                        If CategorySelectors(k + 1).Enabled = True Then
                            '-----------ardında combonun olmadığı comboları elimine eden budak
                            If o >= Val(ClassCountComboBox.Text) Then
                                For fg = k + 1 To 6
                                    CategorySelectors(fg).Enabled = False
                                Next
                                Exit For
                            End If

                        End If
                    End If
                End If

            End If
        Next k
        ' Only the slot just changed is reset when the sum exceeds the total, for example slot
        ' texts 2 and 2 against a total of 3. The reset raises SelectedIndexChanged again, so the
        ' handler reruns for the same slot with its text cleared.
        If o > Val(ClassCountComboBox.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            CategorySelectors(Index).SelectedIndex = -1
        End If
        '---------------------- Toplam Kısmı -------------------------------
        Group1SummaryBox.Text = ""
        ' Builds the summary from enabled slots in order, adding "+" after a slot only when the
        ' next slot is also enabled. Slots 0 to 2 holding "2", " 2" and " 1" with slot 3 closed
        ' give "2+ 2+ 1", the spaces coming from Str.
        For fg = 0 To 6
            If CategorySelectors(fg).Enabled = True Then
                If fg + 1 < 7 Then
                    If CategorySelectors(fg + 1).Enabled = True Then Group1SummaryBox.Text = Group1SummaryBox.Text & CategorySelectors(fg).Text & "+"
                    If CategorySelectors(fg + 1).Enabled = False Then Group1SummaryBox.Text = Group1SummaryBox.Text & CategorySelectors(fg).Text
                End If
                ' Slot 6 has no successor to test, so when enabled it is appended without a
                ' separator.
                If fg + 1 = 7 Then
                    Group1SummaryBox.Text = Group1SummaryBox.Text & CategorySelectors(fg).Text
                End If
            End If
        Next fg
        '------------------------ COUNT Kısmı -------------------------------------------------
        ElectiveHours.Text = Index + 1
    End Sub
    ''' <summary>
    ''' Runs when the group-1 weekly total is typed or changed. It clears every slot's selection,
    ''' copies the total into slot 0's text and rebuilds slot 0's options, so every earlier split is
    ''' dropped whenever the total changes.
    ''' </summary>
    Private Sub ApplyGroup1Total(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassCountComboBox.TextChanged
        Dim i As Short
        For i = 0 To 6
            ' Clearing selections first keeps old splits from being summed against the new total.
            CategorySelectors(i).SelectedIndex = -1
        Next
        'BU KISIM AKTİF KOMBOYA DERS SAYISINI ATIP VE LİSTE OLUŞTURUYOR.
        CategorySelectors(0).Text = ClassCountComboBox.Text
        ' Val reads an empty or non-numeric total as 0, which closes all seven slots and zeroes
        ' the block count.
        If Val(ClassCountComboBox.Text) > 0 Then
            CategorySelectors(0).Enabled = True
        Else
            For i = 0 To 6
                CategorySelectors(i).Enabled = False
            Next
            ' The block count is reset only here; for a positive total it keeps its old value
            ' until a slot is chosen.
            ElectiveHours.Text = 0
        End If
        ' Slot 0 offers 1 up to the total but stops after 2 regardless of _maxHoursPerDay.
        ' Example: total 1 gives only "1"; total 6 gives "1" and "2".
        CategorySelectors(0).Items.Clear()

        For i = 1 To Val(ClassCountComboBox.Text)
            If i > 2 Then
                Exit For
            End If

            CategorySelectors(0).Items.Add(CStr(i))
        Next
        ' Seeds the summary with slot 0's text as it stands after the rebuild; OnGroup1SlotChanged
        ' rewrites it once a slot is chosen.
        Group1SummaryBox.Text = CategorySelectors(0).Text
    End Sub
    ''' <summary>
    ''' Same reset as ApplyGroup1Total, run when the total is picked from its list; instead of
    ''' assigning slot 0's text it calls SelectMatchingItem to select the entry equal to the total
    ''' among slot 0's current items.
    ''' </summary>
    Private Sub ApplyGroup1TotalAndSelect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassCountComboBox.SelectedIndexChanged
        Dim i As Short
        For i = 0 To 6
            CategorySelectors(i).SelectedIndex = -1
        Next
        'BU KISIM AKTİF KOMBOYA DERS SAYISINI ATIP VE LİSTE OLUŞTURUYOR.
        SelectMatchingItem(CategorySelectors(0), ClassCountComboBox.Text)
        If Val(ClassCountComboBox.Text) > 0 Then
            CategorySelectors(0).Enabled = True
        Else
            For i = 0 To 6
                CategorySelectors(i).Enabled = False
            Next
            ElectiveHours.Text = 0
        End If
        CategorySelectors(0).Items.Clear()

        For i = 1 To Val(ClassCountComboBox.Text)
            If i > 2 Then
                Exit For
            End If

            CategorySelectors(0).Items.Add(CStr(i))
        Next
        Group1SummaryBox.Text = CategorySelectors(0).Text
    End Sub
    ''' <summary>
    ''' Group-2 counterpart of OnGroup1SlotChanged, driven by text changes in Grade3Days, with
    ''' ClassComboBox2 as the weekly total, Group2SummaryBox as the summary and ActivityHours as the
    ''' block count. The tests nested in group 1 are joined with And here; both operands are
    ''' evaluated, and each only reads control state.
    ''' </summary>
    Private Sub OnGroup2SlotChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grade3Days.TextChanged
        Dim tg As Short = Grade3Days.GetIndex(sender)
        Dim fg, k, kk, o As Integer
        Dim alt_toplam As Short
        ' Clearing SelectedIndex on later slots can also change their text, which may raise this
        ' handler for them.
        For fg = tg + 1 To 6
            Grade3Days(fg).SelectedIndex = -1
            Grade3Days(fg).Enabled = False
        Next fg
        For k = 0 To tg
            If Grade3Days(k).Enabled = True Then
                ' Only enabled slots count toward o, so a slot closed by the total carries no
                ' weight even with leftover text.
                o = o + Val(Grade3Days(k).Text)
                If k + 1 < 7 Then
                    '-----------------------------------seçilen combobox başka combodan etkilenmemişse
                    If Grade3Days(k + 1).Enabled = False And o < Val(ClassComboBox2.Text) Then
                        '-------------------başkalarından etkilenmeyen combolar
                        Grade3Days(k + 1).Items.Clear()
                        alt_toplam = 0
                        For kk = 0 To k
                            alt_toplam = alt_toplam + Val(Grade3Days(kk).Text)
                        Next
                        ' Options for slot k + 1 run from 1 to the remaining hours, cut at
                        ' _maxHoursPerDay and at slot k's value. Example: total 4, slot 0 = 2,
                        ' slot 1 = 1 gives o = 3 at k = 1, leaving 1, so slot 2 offers only 1.
                        For kk = 1 To (Val(ClassComboBox2.Text) - alt_toplam)
                            If kk > _maxHoursPerDay Or kk > Val(Grade3Days(k).Text) Then
                                Exit For
                            End If

                            Grade3Days(k + 1).Items.Add(Str(kk))
                        Next kk
                        ' One slot is opened per event; the walk ends here.
                        Grade3Days(k + 1).Enabled = True
                        Exit For
                    End If
                End If
                If k + 1 < 6 Then
                    '-----------------------------------etkilenmemiş comboların ardından gelen diğer comboları disable yapar.
                    If Grade3Days(k + 1).Enabled = True And o >= Val(ClassComboBox2.Text) Then
                        '-----------ardında combonun olmadığı comboları elimine eden budak
                        For fg = k + 1 To 6
                            ' Reached for a slot before the changed one when the slots up to it
                            ' already meet the total; everything after it is switched off.
                            Grade3Days(fg).Enabled = False
                        Next
                        Exit For

                    End If
                End If
            End If
        Next k
        ' A sum over the weekly total resets only the changed slot, and that reset may re-enter
        ' this handler.
        If o > Val(ClassComboBox2.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            Grade3Days(tg).SelectedIndex = -1
        End If
        '---------------------- Toplam Kısmı -------------------------------
        Group2SummaryBox.Text = ""
        ' Summary and count follow the same rules as in group 1; a still-empty open slot leaves a
        ' trailing "+" after its predecessor.
        For fg = 0 To 6
            If Grade3Days(fg).Enabled = True Then
                If fg + 1 < 7 Then
                    If Grade3Days(fg + 1).Enabled = True Then Group2SummaryBox.Text = Group2SummaryBox.Text & Grade3Days(fg).Text & "+"
                    If Grade3Days(fg + 1).Enabled = False Then Group2SummaryBox.Text = Group2SummaryBox.Text & Grade3Days(fg).Text
                End If
                If fg + 1 = 7 Then
                    Group2SummaryBox.Text = Group2SummaryBox.Text & Grade3Days(fg).Text
                End If
            End If
        Next fg
        '------------------------ COUNT Kısmı -------------------------------------------------
        ActivityHours.Text = tg + 1
    End Sub

    ''' <summary>
    ''' Same body as OnGroup2SlotChanged, attached to SelectedIndexChanged; picking an item usually
    ''' also changes Text, so both can run for one choice, each rebuilding the later slots from
    ''' scratch.
    ''' </summary>
    Private Sub OnGroup2SlotChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grade3Days.SelectedIndexChanged
        Dim tg As Short = Grade3Days.GetIndex(sender)
        Dim fg, k, kk, o As Integer
        Dim alt_toplam As Short
        For fg = tg + 1 To 6
            Grade3Days(fg).SelectedIndex = -1
            Grade3Days(fg).Enabled = False
        Next fg
        For k = 0 To tg
            If Grade3Days(k).Enabled = True Then
                o = o + Val(Grade3Days(k).Text)
                If k + 1 < 7 Then
                    '-----------------------------------seçilen combobox başka combodan etkilenmemişse
                    If Grade3Days(k + 1).Enabled = False And o < Val(ClassComboBox2.Text) Then
                        '-------------------başkalarından etkilenmeyen combolar
                        Grade3Days(k + 1).Items.Clear()
                        alt_toplam = 0
                        For kk = 0 To k
                            alt_toplam = alt_toplam + Val(Grade3Days(kk).Text)
                        Next
                        ' Same bounds as the text handler: remaining hours, _maxHoursPerDay and
                        ' the previous slot's value.
                        For kk = 1 To (Val(ClassComboBox2.Text) - alt_toplam)
                            If kk > _maxHoursPerDay Or kk > Val(Grade3Days(k).Text) Then
                                Exit For
                            End If

                            Grade3Days(k + 1).Items.Add(Str(kk))
                        Next kk
                        Grade3Days(k + 1).Enabled = True
                        Exit For
                    End If
                End If
                If k + 1 < 6 Then
                    '-----------------------------------etkilenmemiş comboların ardından gelen diğer comboları disable yapar.
                    If Grade3Days(k + 1).Enabled = True And o >= Val(ClassComboBox2.Text) Then
                        '-----------ardında combonun olmadığı comboları elimine eden budak
                        For fg = k + 1 To 6
                            Grade3Days(fg).Enabled = False
                        Next
                        Exit For
                    End If
                End If
            End If
        Next k
        If o > Val(ClassComboBox2.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            Grade3Days(tg).SelectedIndex = -1
        End If
        '---------------------- Toplam Kısmı -------------------------------
        Group2SummaryBox.Text = ""
        For fg = 0 To 6
            If Grade3Days(fg).Enabled = True Then
                If fg + 1 < 7 Then
                    If Grade3Days(fg + 1).Enabled = True Then Group2SummaryBox.Text = Group2SummaryBox.Text & Grade3Days(fg).Text & "+"
                    If Grade3Days(fg + 1).Enabled = False Then Group2SummaryBox.Text = Group2SummaryBox.Text & Grade3Days(fg).Text
                End If
                If fg + 1 = 7 Then
                    Group2SummaryBox.Text = Group2SummaryBox.Text & Grade3Days(fg).Text
                End If
            End If
        Next fg
        '------------------------ COUNT Kısmı -------------------------------------------------
        ActivityHours.Text = tg + 1
    End Sub
    ''' <summary>
    ''' Group-2 total handler for text changes: clears all Grade3Days selections, copies the total
    ''' into slot 0 and rebuilds slot 0's options as 1 and at most 2.
    ''' </summary>
    Private Sub ApplyGroup2Total(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox2.TextChanged
        Dim i As Short
        For i = 0 To 6
            Grade3Days(i).SelectedIndex = -1
        Next
        'BU KISIM AKTİF KOMBOYA DERS SAYISINI ATIP VE LİSTE OLUŞTURUYOR.
        Grade3Days(0).Text = ClassComboBox2.Text
        ' A zero or blank total closes all slots and sets ActivityHours to 0.
        If Val(ClassComboBox2.Text) > 0 Then
            Grade3Days(0).Enabled = True
        Else
            For i = 0 To 6
                Grade3Days(i).Enabled = False
            Next
            ActivityHours.Text = 0
        End If
        Grade3Days(0).Items.Clear()

        ' As in group 1, slot 0 stops at 2 options and does not consult _maxHoursPerDay.
        For i = 1 To Val(ClassComboBox2.Text)
            If i > 2 Then
                Exit For
            End If

            Grade3Days(0).Items.Add(CStr(i))
        Next
        Group2SummaryBox.Text = Grade3Days(0).Text
    End Sub
    ''' <summary>
    ''' List-selection variant of the group-2 total handler, using SelectMatchingItem on slot 0 with
    ''' the chosen total instead of assigning its text.
    ''' </summary>
    Private Sub ApplyGroup2TotalAndSelect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassComboBox2.SelectedIndexChanged
        Dim i As Short
        For i = 0 To 6
            Grade3Days(i).SelectedIndex = -1
        Next
        'BU KISIM AKTİF KOMBOYA DERS SAYISINI ATIP VE LİSTE OLUŞTURUYOR.
        SelectMatchingItem(Grade3Days(0), ClassComboBox2.Text)
        If Val(ClassComboBox2.Text) > 0 Then
            Grade3Days(0).Enabled = True
        Else
            For i = 0 To 6
                Grade3Days(i).Enabled = False
            Next
            ActivityHours.Text = 0
        End If
        Grade3Days(0).Items.Clear()

        For i = 1 To Val(ClassComboBox2.Text)
            If i > 2 Then
                Exit For
            End If

            Grade3Days(0).Items.Add(CStr(i))
        Next
        Group2SummaryBox.Text = Grade3Days(0).Text

    End Sub
    ''' <summary>
    ''' Group-3 counterpart, on text changes of Grade4Days, with ClassCombo as the total,
    ''' CodeTextBox2 receiving the summary and ExtraValue4 the block count.
    ''' </summary>
    Private Sub OnGroup3SlotChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grade4Days.TextChanged
        Dim tg As Short = Grade4Days.GetIndex(sender)
        Dim fg, k, kk, o As Integer
        Dim alt_toplam As Short
        For fg = tg + 1 To 6
            Grade4Days(fg).SelectedIndex = -1
            Grade4Days(fg).Enabled = False
        Next fg
        For k = 0 To tg
            If Grade4Days(k).Enabled = True Then
                o = o + Val(Grade4Days(k).Text)
                If k + 1 < 7 Then
                    '-----------------------------------seçilen combobox başka combodan etkilenmemişse
                    If Grade4Days(k + 1).Enabled = False And o < Val(ClassCombo.Text) Then
                        '-------------------başkalarından etkilenmeyen combolar
                        Grade4Days(k + 1).Items.Clear()
                        alt_toplam = 0
                        For kk = 0 To k
                            alt_toplam = alt_toplam + Val(Grade4Days(kk).Text)
                        Next
                        ' Example: total 3 with slot 0 = 1 leaves 2, but the list stops after 1
                        ' because no slot may exceed the one before it.
                        For kk = 1 To (Val(ClassCombo.Text) - alt_toplam)
                            If kk > _maxHoursPerDay Or kk > Val(Grade4Days(k).Text) Then
                                Exit For
                            End If

                            Grade4Days(k + 1).Items.Add(Str(kk))
                        Next kk
                        Grade4Days(k + 1).Enabled = True
                        Exit For
                    End If
                End If
                If k + 1 < 6 Then
                    '-----------------------------------etkilenmemiş comboların ardından gelen diğer comboları disable yapar.
                    If Grade4Days(k + 1).Enabled = True And o >= Val(ClassCombo.Text) Then
                        '-----------ardında combonun olmadığı comboları elimine eden budak
                        For fg = k + 1 To 6
                            Grade4Days(fg).Enabled = False
                        Next
                        Exit For
                    End If
                End If
            End If
        Next k
        ' Over the total: warn and clear only the changed slot.
        If o > Val(ClassCombo.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            Grade4Days(tg).SelectedIndex = -1
        End If
        '---------------------- Toplam Kısmı -------------------------------
        CodeTextBox2.Text = ""
        ' Example: slot 0 = "1", slot 1 = " 1" and slot 2 open but unchosen give "1+ 1+".
        For fg = 0 To 6
            If Grade4Days(fg).Enabled = True Then
                If fg + 1 < 7 Then
                    If Grade4Days(fg + 1).Enabled = True Then CodeTextBox2.Text = CodeTextBox2.Text & Grade4Days(fg).Text & "+"
                    If Grade4Days(fg + 1).Enabled = False Then CodeTextBox2.Text = CodeTextBox2.Text & Grade4Days(fg).Text
                End If
                If fg + 1 = 7 Then
                    CodeTextBox2.Text = CodeTextBox2.Text & Grade4Days(fg).Text
                End If

            End If
        Next fg
        '------------------------ COUNT Kısmı -------------------------------------------------
        ExtraValue4.Text = tg + 1
    End Sub
    ''' <summary>
    ''' Selection-change twin of OnGroup3SlotChanged with the same body and outputs.
    ''' </summary>
    Private Sub OnGroup3SlotChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grade4Days.SelectedIndexChanged
        Dim tg As Short = Grade4Days.GetIndex(sender)
        Dim fg, k, kk, o As Integer
        Dim alt_toplam As Short
        For fg = tg + 1 To 6
            Grade4Days(fg).SelectedIndex = -1
            Grade4Days(fg).Enabled = False
        Next fg
        For k = 0 To tg
            If Grade4Days(k).Enabled = True Then
                o = o + Val(Grade4Days(k).Text)
                If k + 1 < 7 Then
                    '-----------------------------------seçilen combobox başka combodan etkilenmemişse
                    If Grade4Days(k + 1).Enabled = False And o < Val(ClassCombo.Text) Then
                        '-------------------başkalarından etkilenmeyen combolar
                        Grade4Days(k + 1).Items.Clear()
                        alt_toplam = 0
                        For kk = 0 To k
                            alt_toplam = alt_toplam + Val(Grade4Days(kk).Text)
                        Next
                        For kk = 1 To (Val(ClassCombo.Text) - alt_toplam)
                            If kk > _maxHoursPerDay Or kk > Val(Grade4Days(k).Text) Then
                                Exit For
                            End If

                            Grade4Days(k + 1).Items.Add(Str(kk))
                        Next kk
                        Grade4Days(k + 1).Enabled = True
                        Exit For
                    End If
                End If
                If k + 1 < 6 Then
                    '-----------------------------------etkilenmemiş comboların ardından gelen diğer comboları disable yapar.
                    If Grade4Days(k + 1).Enabled = True And o >= Val(ClassCombo.Text) Then
                        '-----------ardında combonun olmadığı comboları elimine eden budak
                        For fg = k + 1 To 6
                            Grade4Days(fg).Enabled = False
                        Next
                        Exit For
                    End If
                End If
            End If
        Next k
        If o > Val(ClassCombo.Text) Then
            MsgBox("haftalık ders sayısını aştınız")
            Grade4Days(tg).SelectedIndex = -1
        End If
        '---------------------- Toplam Kısmı -------------------------------
        CodeTextBox2.Text = ""
        For fg = 0 To 6
            If Grade4Days(fg).Enabled = True Then
                If fg + 1 < 7 Then
                    If Grade4Days(fg + 1).Enabled = True Then CodeTextBox2.Text = CodeTextBox2.Text & Grade4Days(fg).Text & "+"
                    If Grade4Days(fg + 1).Enabled = False Then CodeTextBox2.Text = CodeTextBox2.Text & Grade4Days(fg).Text
                End If
                If fg + 1 = 7 Then
                    CodeTextBox2.Text = CodeTextBox2.Text & Grade4Days(fg).Text
                End If

            End If
        Next fg
        '------------------------ COUNT Kısmı -------------------------------------------------
        ExtraValue4.Text = tg + 1
    End Sub
    ''' <summary>
    ''' Group-3 total handler for text changes: same reset and option rebuild as for groups 1 and 2,
    ''' applied to Grade4Days, CodeTextBox2 and ExtraValue4.
    ''' </summary>
    Private Sub ApplyGroup3Total(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassCombo.TextChanged
        Dim i As Short
        For i = 0 To 6
            Grade4Days(i).SelectedIndex = -1
        Next
        'BU KISIM AKTİF KOMBOYA DERS SAYISINI ATIP VE LİSTE OLUŞTURUYOR.
        Grade4Days(0).Text = ClassCombo.Text
        If Val(ClassCombo.Text) > 0 Then
            Grade4Days(0).Enabled = True
        Else
            For i = 0 To 6
                Grade4Days(i).Enabled = False
            Next
            ExtraValue4.Text = 0
        End If
        Grade4Days(0).Items.Clear()

        For i = 1 To Val(ClassCombo.Text)
            If i > 2 Then
                Exit For
            End If

            Grade4Days(0).Items.Add(CStr(i))
        Next
        CodeTextBox2.Text = Grade4Days(0).Text
    End Sub
    ''' <summary>
    ''' Group-3 total handler for list selection; selects the matching entry in slot 0 through
    ''' SelectMatchingItem.
    ''' </summary>
    Private Sub ApplyGroup3TotalAndSelect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassCombo.SelectedIndexChanged
        Dim i As Short
        For i = 0 To 6
            Grade4Days(i).SelectedIndex = -1
        Next
        'BU KISIM AKTİF KOMBOYA DERS SAYISINI ATIP VE LİSTE OLUŞTURUYOR.
        SelectMatchingItem(Grade4Days(0), ClassCombo.Text)
        If Val(ClassCombo.Text) > 0 Then
            Grade4Days(0).Enabled = True
        Else
            For i = 0 To 6
                Grade4Days(i).Enabled = False
            Next
            ExtraValue4.Text = 0
        End If
        Grade4Days(0).Items.Clear()

        For i = 1 To Val(ClassCombo.Text)
            If i > 2 Then
                Exit For
            End If

            Grade4Days(0).Items.Add(CStr(i))
        Next
        CodeTextBox2.Text = Grade4Days(0).Text

    End Sub
#End Region
#Region "Sınıf Program Kısmı"
    ''' <summary>
    ''' Fills ScheduleGrid with day and hour labels in columns 0 and 1 and branch titles along row
    ''' 0, then calls ScheduleData.RenderGrid. It carries no Handles clause, so it runs only when
    ''' wired with AddHandler or called directly; nothing happens when the sender is unchecked.
    ''' </summary>
    Private Sub FillScheduleGrid(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' sender is typed Object, so Checked is resolved late-bound at run time; a sender without
        ' a Checked member throws.
        If sender.Checked Then
            ' Clearing first removes the text of any earlier layout before relabeling.
            Me.ScheduleGrid.Clear()
            Me.ScheduleGrid.set_TextMatrix(0, 0, "      ALNENOR")
            Dim k As Integer
            Dim kk As Integer
            ' Five days, each with MaxLoad rows. Row 0 is the header, so the grid needs at
            ' least 5 * MaxLoad + 1 rows.
            For kk = 0 To 4
                ' MaxLoad is used as the number of hour rows per day; hour labels are 1-based, so
                ' k = 0 shows "1. Saat".
                For k = 0 To ScheduleData.Plan.MaxLoad - 1
                    ' Row index is day * MaxLoad + hour + 1. With 8 hours per day, the second
                    ' day's third hour lands on row 1 * 8 + 2 + 1 = 11.
                    Me.ScheduleGrid.set_TextMatrix(kk * ScheduleData.Plan.MaxLoad + k + 1, 1, CStr(k + 1) & ". Saat")
                    ' Names is read from index 1, so the first day is Names(1).
                    Me.ScheduleGrid.set_TextMatrix(kk * ScheduleData.Plan.MaxLoad + k + 1, 0, ScheduleData.Week.Names(kk + 1))
                Next k
            Next kk
            ' Lets adjacent cells in column 0 with equal text merge, since each day name repeats
            ' on MaxLoad consecutive rows.
            Me.ScheduleGrid.set_MergeCol(0, True)
            Dim i As Short
            ' One column per branch; with BranchCount 0 the loop is skipped and only the label
            ' columns are filled.
            For i = 0 To (ScheduleData.Plan.BranchCount - 1)
                ' Class names start at column 2, because columns 0 and 1 hold the day and hour
                ' labels. The grid needs BranchCount + 2 columns.
                Me.ScheduleGrid.set_TextMatrix(0, i + 2, ScheduleData.Branches(i).Title)
            Next
            ' Runs after all labels are written, so rendering works on a fully labeled grid.
            Call ScheduleData.RenderGrid(3, "5653453rjkjk")
        End If
    End Sub
#End Region
#Region "Text Clilk Events"
    Private Sub OnPlaceholderClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullNameBox.TextChanged
    End Sub
    ''' <summary>
    ''' Selects the whole entry on focus so typing replaces the old value instead of appending to
    ''' it.
    ''' </summary>
    Private Sub OnNameBoxEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullNameBox.Enter
        FullNameBox.SelectionStart = 0
        FullNameBox.SelectionLength = Len(FullNameBox.Text)
    End Sub
    ''' <summary>
    ''' Same select-all on focus, for CourseCode.
    ''' </summary>
    Private Sub OnSecondaryNameBoxEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseCode.Enter
        CourseCode.SelectionStart = 0
        CourseCode.SelectionLength = Len(CourseCode.Text)
    End Sub
    ''' <summary>
    ''' Same select-all on focus, for CourseName.
    ''' </summary>
    Private Sub OnThirdNameBoxEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseName.Enter
        CourseName.SelectionStart = 0
        CourseName.SelectionLength = Len(CourseName.Text)
    End Sub
    ''' <summary>
    ''' Same select-all on focus, for CourseBox.
    ''' </summary>
    Private Sub OnSecondNameBoxEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CourseBox.Enter
        CourseBox.SelectionStart = 0
        CourseBox.SelectionLength = Len(CourseBox.Text)
    End Sub
    Private Sub OnSpareEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranchCodeBox.TextChanged
    End Sub
    ''' <summary>
    ''' Same select-all on focus, for BranchCodeBox.
    ''' </summary>
    Private Sub OnExtraNoteBoxEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BranchCodeBox.Enter
        BranchCodeBox.SelectionStart = 0
        BranchCodeBox.SelectionLength = Len(BranchCodeBox.Text)
    End Sub
    ''' <summary>
    ''' AreaCombo is usable only while ClassNameBox has text; clearing the name disables it again.
    ''' </summary>
    Private Sub UpdateClassComboState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassNameBox.TextChanged
        If ClassNameBox.Text = "" Then AreaCombo.Enabled = False Else AreaCombo.Enabled = True
    End Sub
    Private Sub OnIdleEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassNameBox.Click

    End Sub
    ''' <summary>
    ''' Selects the first item of k whose value equals b, scanning from index 0. If no item matches,
    ''' or the list is empty, the current selection stays as it is.
    ''' </summary>
    Public Sub SelectMatchingItem(ByVal k As ComboBox, ByVal b As String)
        Dim i As Short
        ' x is -1 for an empty list, so the loop body never runs.
        Dim x As Short = CType(k.Items.Count - 1, Short)
        For i = 0 To x
            ' The item is an Object, so comparing it with the String b is late-bound; setting
            ' SelectedIndex raises k's SelectedIndexChanged.
            If b = k.Items.Item(i) Then
                k.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub
#End Region
    ''' <summary>
    ''' Returns True when assignment oğretmen_no can take hours xx through yy. It fails if either
    ''' end hour holds a fixed lesson in that assignment's Marks, or if a slot in the range is
    ''' locked in any assignment sharing the same Hours value (oğretmen_no included) or closed in
    ''' the Flags of that shared Teachers entry. On failure aciklama is overwritten with a message
    ''' naming the hour 1-based; on success it is left as passed in.
    ''' </summary>
    Public Function CheckTeacherConflict(ByVal xx As Integer, ByVal yy As Integer, ByVal oğretmen_no As Integer, ByVal ders_adi As String, Optional ByRef aciklama As String = "Öğretmenin bu saati uygun değil.") As Boolean
        Dim basari As Boolean = True
        '--------------------------- SABİT DERSLER GÖZ ÖNÜNDE --------------------------------
        If ScheduleData.Assignments(oğretmen_no).Marks(xx) Then
            basari = False
            ' xx is 0-based, so index 2 is reported as "3.".
            aciklama = CStr(xx + 1) & ". saatte sabit atanan ders bulunmaktadır."
        Else
            ' Only the two end hours are tested against Marks; hours strictly between xx and yy
            ' are not.
            If ScheduleData.Assignments(oğretmen_no).Marks(yy) Then
                basari = False
                aciklama = CStr(yy + 1) & ".saatte sabit atanan ders bulunmaktadır."
            Else '--------------------------- SABİT DERSLER GÖZ ÖNÜNDE --------------------------------

                '--------------------------- AYNI GÜN varmı kısmı ------------------------------------
                Dim i As Integer
                Dim subeno As Short
                Dim dersadi1, dersadi2 As String
                Dim ss As String = ScheduleData.Teachers(ScheduleData.Assignments(oğretmen_no).Hours).Subject
                Dim dolu_ders As String
                ' Scans every assignment; the Hours comparison keeps only those pointing at the
                ' same Teachers entry as oğretmen_no.
                For i = 0 To ScheduleData.Plan.AssignmentCount - 1
                    '------------------------ aynı GÜNMÜ -----------------------------------
                    If ScheduleData.Assignments(i).Hours = ScheduleData.Assignments(oğretmen_no).Hours Then
                        '------------------------ aynı GÜN -----------------------------------
                        dersadi1 = ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject
                        dersadi2 = ScheduleData.Teachers(ScheduleData.Assignments(oğretmen_no).Hours).Subject
                        ' Walks each slot from xx to yy inclusive; if xx is greater than yy no
                        ' slot is tested. Example: xx = 2, yy = 3 tests slots 2 and 3 and would
                        ' report "3." or "4.".
                        For subeno = xx To yy
                            '------------------------- AYNI SAATTE DOLUMU KISMI --------------------------------
                            If ScheduleData.Assignments(i).Locks(subeno) Then
                                ' A lock on any matching assignment at this slot fails the check
                                ' at once.
                                basari = False
                                aciklama = CStr(subeno + 1) & ". saati dolu."
                                dolu_ders = ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Subject
                                Return basari
                            Else
                                '-------------- AYNI SAATTE O ÖGRTMENİN O DERSE GİRMESİ USLUBA UYGUNMU KISMI --------------
                                If ScheduleData.Teachers(ScheduleData.Assignments(i).Hours).Flags(subeno) = False Then
                                    ' Flags comes from the Teachers entry shared by all matching
                                    ' assignments, so a closed slot fails on the first matching
                                    ' assignment that reaches it without a lock.
                                    basari = False
                                    aciklama = CStr(subeno + 1) & ". saat kapalı."
                                    Return basari
                                End If
                            End If
                        Next
                        '--------------------------- AYNI GÜN varmı kısmı ------------------------------------
                    End If
                Next
            End If
        End If
        ' Reached with True only when no early Return fired, meaning every matching assignment
        ' passed every slot.
        CheckTeacherConflict = basari
    End Function
    ''' <summary>
    ''' Lighter check for assignment oğretmen_no at hours xx and yy: fails on a fixed lesson in
    ''' Marks at either hour, then on a closed Flags entry of the assignment's Teachers record at
    ''' xx, then at yy. Only the two given hours are tested, not the hours between, and no
    ''' assignment's Locks are consulted. The first failure sets aciklama and the remaining tests
    ''' are skipped.
    ''' </summary>
    Public Function CheckTeacherAvailability(ByVal xx As Integer, ByVal yy As Integer, ByVal oğretmen_no As Integer, ByVal ders_adi As String, ByVal dersin_baslangic_indexi As Short, Optional ByRef aciklama As String = "Öğretmenin bu saati uygun değil.") As Boolean
        Dim basari As Boolean = True
        '--------------------------- SABİT DERSLER GÖZ ÖNÜNDE --------------------------------
        If ScheduleData.Assignments(oğretmen_no).Marks(xx) Then
            basari = False
            aciklama = CStr(xx + 1) & ". saatte sabit atanan ders bulunmaktadır."
        Else
            If ScheduleData.Assignments(oğretmen_no).Marks(yy) Then
                basari = False
                aciklama = CStr(yy + 1) & ".saatte sabit atanan ders bulunmaktadır."
            Else '--------------------------- SABİT DERSLER GÖZ ÖNÜNDE --------------------------------
                ' Flags are checked only after both Marks tests pass, so a fixed-lesson message
                ' takes precedence over a closed-hour message.
                If ScheduleData.Teachers(ScheduleData.Assignments(oğretmen_no).Hours).Flags(xx) = False Then
                    basari = False
                    aciklama = CStr(xx + 1) & ". saat kapalı."
                Else
                    If ScheduleData.Teachers(ScheduleData.Assignments(oğretmen_no).Hours).Flags(yy) = False Then
                        basari = False
                        aciklama = CStr(yy + 1) & ". saat kapalı."
                    Else
                    End If
                End If
            End If
        End If
        ' True means neither hour is fixed in Marks and both are open in Flags.
        CheckTeacherAvailability = basari
    End Function
#End Region
End Class
