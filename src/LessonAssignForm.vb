''' <summary>
''' Places one entry of ScheduleData.Assignments, picked in TeacherComboBox, into one timetable hour
''' of one branch. The branch and the hour come from the Tag values of FirstTextBox and
''' SecondTextBox. Load fills the combo boxes, and picking an entry rebuilds LessonComboBox and
''' SlotComboBox from that entry's course row. AssignButton_Click runs a chain of checks through
''' TimetableForm.Instance and ScheduleData, then sets in-memory flags, writes the placement with
''' SaveAssignment and redraws with RenderGrid. SaveAssignment and ResetScheduleRecords both open
''' file number 1 on ScheduleData.FilePath with 5000-byte random records, so neither can run while
''' that file number is already open.
''' </summary>
Friend Class LessonAssignForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Default instance returned by Instance. The constructor stores itself here only while
	''' Instance is creating it, or when this form's type declares the program's entry point.
	''' </summary>
	Private Shared m_vb6FormDefInstance As LessonAssignForm
	''' <summary>
	''' True only while the Instance getter runs New, so that the constructor knows to register
	''' itself as the default instance.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					' If there is no entry point, EntryPoint is Nothing and the resulting
					' exception is swallowed by the empty Catch, so no default instance is set.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
		' TextChanged is routed to the same handler, so editing the combo text also rebuilds the
		' lesson and slot lists from the current SelectedIndex.
		AddHandler TeacherComboBox.TextChanged, AddressOf TeacherComboBox_SelectedIndexChanged
	End Sub

	Public Shared Property Instance() As LessonAssignForm
		Get
			' A form that has been disposed, for example after CloseButton closes it, is replaced
			' by a new one, so callers of Instance never get a disposed form back.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New LessonAssignForm()
				m_InitializingDefInstance = False
			End If
			Instance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Private Sub TeacherComboBox_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TeacherComboBox.SelectedIndexChanged
		LessonComboBox.Items.Clear()
		' LessonComboBox always ends up with exactly one item, the Room of the selected
		' assignment, and that item is selected.
		LessonComboBox.Items.Add(ScheduleData.Assignments(TeacherComboBox.SelectedIndex).Room)
		LessonComboBox.SelectedIndex = 0
		SlotComboBox.Items.Clear()
		SlotComboBox.Enabled = True
		Dim ders_say As Integer
		' The course is Courses(Assignments(i).Row). The column is the branch's Kind minus
		' Plan.Version, and the same expression picks both the Ends count and the Days entry. For
		' example, Ends = 3 makes the loop run 0 to 2 and adds three slot values.
		For ders_say = 0 To ScheduleData.Courses(ScheduleData.Assignments(TeacherComboBox.SelectedIndex).Row).Ends(ScheduleData.Branches(CInt(Val(FirstTextBox.Tag))).Kind - ScheduleData.Plan.Version) - 1
			SlotComboBox.Items.Add(CStr(ScheduleData.Courses(ScheduleData.Assignments(TeacherComboBox.SelectedIndex).Row).Days(ScheduleData.Branches(CInt(Val(FirstTextBox.Tag))).Kind - ScheduleData.Plan.Version).Flags(ders_say)))
		Next 
		' When Ends is 0 the list stays empty and unselected, so AssignButton_Click stops at the
		' slot check.
		If SlotComboBox.Items.Count > 0 Then SlotComboBox.SelectedIndex = 0
	End Sub
	
	Private Sub CloseButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CloseButton.Click
		' Closing goes through Instance, so a later Instance call builds a fresh form.
		Instance.Close()
	End Sub
	
	Private Sub AssignButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AssignButton.Click
		Dim verilen As Integer
		Dim toplam As Integer
		Dim sbe As Integer
		Dim saat As Integer
		Dim gun As Integer
		Dim sbs As Integer
		Dim kont_hata As String = ""
		Dim kont_hata2 As String = ""
		Dim dv_h As String
		' Each failed check below shows its own message and changes nothing, so every state change
		' happens only after all checks in its branch pass.
		If TeacherComboBox.SelectedIndex <> -1 Then
			If SlotComboBox.SelectedIndex <> -1 Then
				' sbs is the branch index and saat the hour index. gun is the Assignments index,
				' because Load adds combo items in Assignments order.
				sbs = Val(FirstTextBox.Tag)
				gun = TeacherComboBox.SelectedIndex
				saat = Val(SecondTextBox.Tag)
				' The branch must be open for this assignment (Hides(sbs) True); otherwise the
				' message at the final Else names the teacher, branch and course.
				If ScheduleData.Assignments(gun).Hides(sbs) = True Then
					Dim dilim As Integer = CInt(SlotComboBox.SelectedItem)
					' Column must be greater than Span. For example, Column 5 and Span 5 fails and
					' shows the "no more lessons" message.
					If ScheduleData.Assignments(gun).Column > ScheduleData.Assignments(gun).Span Then
						' Only the slot values "1" and "2" have cases; any other selected value
						' reaches no branch and shows no message.
						Select Case SlotComboBox.SelectedItem
							Case "1"
								'1 saatlik olduğu için dilimi uygun mu diye bakılmıyor
								If ScheduleData.Assignments(gun).Locks(saat) = False Then
									' IsSlotAvailable and CheckTeacherConflict return True when
									' the hour is free and fill kont_hata or kont_hata2 with the
									' text shown in their Else branches.
									If TimetableForm.Instance.IsSlotAvailable(saat, saat, sbs, "", gun, kont_hata) = True Then
										If TimetableForm.Instance.CheckTeacherConflict(saat, saat, gun, "", kont_hata2) = True Then
											' CheckQuota returning False lets the placement
											' proceed; when it returns True, dv_h supplies the
											' message suffix shown at its Else.
											If ScheduleData.CheckQuota(toplam, verilen, sbs, ScheduleData.Assignments(gun).Row, 1, dv_h) = False Then
												If ScheduleData.IsCourseAvailable(saat, sbs, ScheduleData.Assignments(gun).Room, gun) = True Then
													'--ders saatine ders yerleştir--
													TimetableForm.Instance.AppState(saat, sbs, gun, 1, True, ScheduleData.Branches(sbs).Aliases(saat), "ders_ata_auto_qwe", sbe)
													' After AppState, the branch hour is locked, the
													' assignment hour is marked and the teacher hour is
													' selected. Kind then counts the placed hours,
													' rising by 1 here and by 2 in the two-hour case.
													ScheduleData.Branches(sbs).Locks(saat) = True
													ScheduleData.Assignments(gun).Marks(saat) = True
													ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Selected(saat) = True
													ScheduleData.Assignments(gun).Kind = ScheduleData.Assignments(gun).Kind + 1
													' Arguments are the teacher index (Hours), branch,
													' hour, course index (Row) and assignment index.
													' Every parameter is a Byte, so any index above 255
													' raises an overflow error.
													SaveAssignment(ScheduleData.Assignments(gun).Hours, sbs, saat, ScheduleData.Assignments(gun).Row, gun)
													Call ScheduleData.RenderGrid(2, "872536hjhh")
												Else
													MsgBox(ScheduleData.Branches(sbs).Title & "  şubesinin nin  " & ScheduleData.Week.Names(ScheduleData.FindGroupIndex(saat)) & " günü  " & ScheduleData.Assignments(gun).Room & " dersi var!")
												End If
											Else
												MsgBox(ScheduleData.Branches(sbs).Title & " şubesine " & ScheduleData.Assignments(gun).Room & dv_h)
											End If
										Else
											MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Subject & " için " & kont_hata2)
										End If
									Else
										MsgBox(ScheduleData.Branches(sbs).Title & "  şubesi için: " & kont_hata)
									End If
								Else
									MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Subject & "'ın bu dersi dolu!")
								End If
								'2 SAAT
							Case "2"
								' CheckQuota also fills toplam and verilen, which are used below.
								If ScheduleData.CheckQuota(toplam, verilen, sbs, ScheduleData.Assignments(gun).Row, 2, dv_h) = False Then
									Call ScheduleData.CheckQuota(toplam, verilen, sbs, ScheduleData.Assignments(gun).Row, 2, dv_h)
									' Example: toplam 4 and verilen 3 gives 3 + 2 = 5 > 4, so the
									' placement is refused and both numbers appear in the message.
									If verilen + 2 <= toplam Then
										' A start hour of 39 is refused, because its second hour
										' would be index 40.
										If saat + 1 <> 40 Then
											If TimetableForm.Instance.IsSlotAvailable(saat, saat + 1, sbs, "", gun, kont_hata) = True Then
												If TimetableForm.Instance.CheckTeacherConflict(saat, saat + 1, gun, "", kont_hata2) = True Then
													If ScheduleData.Assignments(gun).Locks(saat) = False Then
														If ScheduleData.Assignments(gun).Locks(saat + 1) = False Then
															' Both hours must map to the same FindGroupIndex.
															' For example, group 0 for saat and group 1 for saat
															' + 1 is refused, and the message names both groups
															' from Week.Names.
															If ScheduleData.FindGroupIndex(saat) = ScheduleData.FindGroupIndex(saat + 1) Then
																If ScheduleData.IsCourseAvailable(saat, sbs, ScheduleData.Assignments(gun).Room, gun) = True Then
																	'---ilk saata---
																	TimetableForm.Instance.AppState(saat, sbs, gun, 2, True, ScheduleData.Branches(sbs).Aliases(saat), "ders_ata_auto_wert", sbe)
																	'---ikinci saata---
																	TimetableForm.Instance.AppState(saat + 1, sbs, gun, 2, False, ScheduleData.Branches(sbs).Aliases(saat), "ders_ata_auto_erty", sbe)
																	' Kind is raised by 2 before SaveAssignment runs,
																	' because SaveAssignment writes Kind into the
																	' assignment record.
																	ScheduleData.Assignments(gun).Kind = ScheduleData.Assignments(gun).Kind + 2
																	ScheduleData.Branches(sbs).Locks(saat) = True
																	ScheduleData.Branches(sbs).Locks(saat + 1) = True
																	ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Selected(saat) = True
																	ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Selected(saat + 1) = True
																	ScheduleData.Assignments(gun).Marks(saat) = True
																	ScheduleData.Assignments(gun).Marks(saat + 1) = True
																	' Each call opens, scans and closes the file
																	' separately, one call per hour.
																	Call SaveAssignment(ScheduleData.Assignments(gun).Hours, sbs, saat, ScheduleData.Assignments(gun).Row, gun)
																	Call SaveAssignment(ScheduleData.Assignments(gun).Hours, sbs, saat + 1, ScheduleData.Assignments(gun).Row, gun)
																	Call ScheduleData.RenderGrid(2, "000jjhj")
																Else
																	MsgBox(ScheduleData.Branches(sbs).Title & " şubesinin nin  " & ScheduleData.Week.Names(ScheduleData.FindGroupIndex(saat)) & "   " & ScheduleData.Assignments(gun).Room & " bu dersi var!")
																End If
															Else
																MsgBox("Seçilen ders saatlerinin birincisi " & ScheduleData.Week.Names(ScheduleData.FindGroupIndex(saat)) & "  gününe ikincisi  " & ScheduleData.Week.Names(ScheduleData.FindGroupIndex(saat + 1)) & "  gününe denk geliyor!")
															End If
														Else
															MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Subject & "'ın bu dersi dolu!")
														End If
													Else
														MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Subject & "'ın bu dersi dolu!")
													End If
												Else
													MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Subject & " için " & kont_hata2)
												End If
											Else
												MsgBox(ScheduleData.Branches(sbs).Title & "  şubesi için: " & kont_hata)
											End If
										Else
											MsgBox("2 saatlik bir ders son saate yerleştirilemez!")
										End If
									Else
										MsgBox("Bir şubeye  " & toplam & "  saatlik bir dersten  " & verilen + 2 & "  saat verilemez!" & "Ders dilimini değiştiriniz.")
									End If
								Else
									MsgBox(ScheduleData.Branches(sbs).Title & " şubesine " & ScheduleData.Assignments(gun).Room & dv_h)
								End If
						End Select
					Else
						MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Subject & "'a daha fazla ders verilemez!")
					End If
				Else
					MsgBox(ScheduleData.Teachers(ScheduleData.Assignments(gun).Hours).Subject & " öğretmenine  " & ScheduleData.Branches(sbs).Title & "  şubesi " & ScheduleData.Courses(ScheduleData.Assignments(gun).Row).Subject & " dersi için kapalıdır!")
				End If
			Else
				MsgBox("Ders dilimi seçiniz...")
			End If
		Else
			MsgBox("Öğretmen seçiniz...")
		End If
	End Sub

	Private Sub DeleteAllButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeleteAllButton.Click
		' The in-memory timetable is cleared first, then the file records are reset, then the grid
		' is redrawn from the cleared state.
		TimetableForm.Instance.ResetTimetable(True, "Command3_jhgf_12")
		Call Me.ResetScheduleRecords()
		Call ScheduleData.RenderGrid(1, "2635gh")
		MsgBox("Silindi!")
	End Sub

	''' <summary>
	''' Resets the hour fields of every record tagged teacher, branch or assignment (field 41 holds
	''' the type name, field 42 must be "True"). These are the fields SaveAssignment writes.
	''' </summary>
	Public Sub ResetScheduleRecords()
		' Record length 5000 must match the one SaveAssignment uses, because both read the same
		' record layout.
		FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
		Dim kayit As Integer
		Dim sayac As Integer
		Dim saat As Integer
		For sayac = 0 To ScheduleData.Plan.TeacherCount - 1
			kayit = 1
			Do While Not EOF(1)
				FileGet(1, ScheduleData.CodeList, kayit)
				If ScheduleData.CodeList.Names(41) = "Öğretmen" And ScheduleData.CodeList.Names(42) = "True" Then
					' Hour fields sit in blocks of 50 from index 100, so Week.Count above 50 would
					' make the blocks overlap.
					For saat = 0 To ScheduleData.Week.Count - 1
						' Fields 300 and 350 are True/False flags, while 100, 150, 200 and 250
						' hold the text SaveAssignment stored for the hour.
						ScheduleData.CodeList.Names(300 + saat) = "False"
						ScheduleData.CodeList.Names(350 + saat) = "False"
						ScheduleData.CodeList.Names(100 + saat) = ""
						ScheduleData.CodeList.Names(150 + saat) = ""
						ScheduleData.CodeList.Names(200 + saat) = ""
						ScheduleData.CodeList.Names(250 + saat) = ""
						FilePut(1, ScheduleData.CodeList, kayit)
					Next
				End If
				kayit = kayit + 1
			Loop
		Next
		Seek(1, 1)
		For sayac = 0 To ScheduleData.Plan.BranchCount - 1
			kayit = 1
			Do While Not EOF(1)
				FileGet(1, ScheduleData.CodeList, kayit)
				If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "True" Then
					For saat = 0 To ScheduleData.Week.Count - 1
						ScheduleData.CodeList.Names(300 + saat) = "False"
						ScheduleData.CodeList.Names(350 + saat) = "False"
						ScheduleData.CodeList.Names(100 + saat) = ""
						ScheduleData.CodeList.Names(150 + saat) = ""
						ScheduleData.CodeList.Names(200 + saat) = ""
						ScheduleData.CodeList.Names(250 + saat) = ""
						FilePut(1, ScheduleData.CodeList, kayit)
					Next
				End If
				kayit = kayit + 1
			Loop
		Next
		Seek(1, 1)
		For sayac = 0 To ScheduleData.Plan.AssignmentCount - 1
			kayit = 1
			Do While Not EOF(1)
				FileGet(1, ScheduleData.CodeList, kayit)
				' Assignment records use the 100 block only as True/False hour flags and field 201
				' as the hour count, so they are reset to "False" and "0".
				If ScheduleData.CodeList.Names(41) = "Atanan" And ScheduleData.CodeList.Names(42) = "True" Then
					For saat = 0 To ScheduleData.Week.Count - 1
						ScheduleData.CodeList.Names(100 + saat) = "False"
					Next
					ScheduleData.CodeList.Names(201) = "0"
					FilePut(1, ScheduleData.CodeList, kayit)
				End If
				kayit = kayit + 1
			Loop
		Next
		FileClose(1)
	End Sub

	Private Sub LessonAssignForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim drv As Integer
		TeacherComboBox.Items.Clear()
		' Items are added in Assignments index order; AssignButton_Click uses SelectedIndex as that
		' index.
		For drv = 0 To ScheduleData.Plan.AssignmentCount - 1
			TeacherComboBox.Items.Add(ScheduleData.Teachers(ScheduleData.Assignments(drv).Hours).Subject & " (" & ScheduleData.Assignments(drv).Room & ")")
		Next 
		' Day names are added for Week.Kind entries, while the hour loops elsewhere use
		' Week.Count.
		For drv = 0 To ScheduleData.Week.Kind - 1
			DayComboBox.Items.Add(ScheduleData.Week.Names(drv))
		Next 
	End Sub

	Private Sub AssignmentGroupBox_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AssignmentGroupBox.Enter

	End Sub

	''' <summary>
	''' Makes three scans of the file, for the teacher record (field 0 equals the teacher's
	''' Subject), the branch record (field 0 equals the branch Title) and the assignment record
	''' (field 0 equals its Title). Each scan updates only the first match and then stops; if
	''' nothing matches, that record type is left unchanged.
	''' </summary>
	Public Sub SaveAssignment(ByVal ogmk As Byte, ByVal sbsk As Byte, ByVal dv_saat As Byte, ByVal dvk As Byte, ByVal sbek As Byte)
		FileOpen(1, ScheduleData.FilePath, OpenMode.Random, , , 5000)
		Dim kayit As Integer = 1
		Do While Not EOF(1)
			FileGet(1, ScheduleData.CodeList, kayit)
			If ScheduleData.CodeList.Names(41) = "Öğretmen" And ScheduleData.CodeList.Names(42) = "True" Then
				If ScheduleData.CodeList.Names(0) = ScheduleData.Teachers(ogmk).Subject Then
					ScheduleData.CodeList.Names(300 + dv_saat) = "True"
					ScheduleData.CodeList.Names(350 + dv_saat) = "True"
					' The teacher's record stores the branch Title and Subject and the course
					' Subject and Teacher for this hour, mirroring the branch record below.
					ScheduleData.CodeList.Names(100 + dv_saat) = ScheduleData.Branches(sbsk).Title
					ScheduleData.CodeList.Names(150 + dv_saat) = ScheduleData.Branches(sbsk).Subject
					ScheduleData.CodeList.Names(200 + dv_saat) = ScheduleData.Courses(dvk).Subject
					ScheduleData.CodeList.Names(250 + dv_saat) = ScheduleData.Courses(dvk).Teacher
					FilePut(1, ScheduleData.CodeList, kayit)
					Exit Do
				End If
			End If
			kayit = kayit + 1
		Loop 
		kayit = 1
		Do While Not EOF(1)
			FileGet(1, ScheduleData.CodeList, kayit)
			If ScheduleData.CodeList.Names(41) = "Şube" And ScheduleData.CodeList.Names(42) = "True" Then
				If ScheduleData.CodeList.Names(0) = ScheduleData.Branches(sbsk).Title Then
					ScheduleData.CodeList.Names(300 + dv_saat) = "True"
					ScheduleData.CodeList.Names(350 + dv_saat) = "True"
					ScheduleData.CodeList.Names(100 + dv_saat) = ScheduleData.Teachers(ogmk).Subject
					ScheduleData.CodeList.Names(150 + dv_saat) = ScheduleData.Teachers(ogmk).Teacher
					ScheduleData.CodeList.Names(200 + dv_saat) = ScheduleData.Courses(dvk).Subject
					ScheduleData.CodeList.Names(250 + dv_saat) = ScheduleData.Courses(dvk).Teacher
					' Only the branch record stores the assignment index, in field 400 + hour.
					ScheduleData.CodeList.Names(400 + dv_saat) = CStr(sbek)
					FilePut(1, ScheduleData.CodeList, kayit)
					Exit Do
				End If
			End If
			kayit = kayit + 1
		Loop 
		kayit = 1
		Do While Not EOF(1)
			FileGet(1, ScheduleData.CodeList, kayit)
			If ScheduleData.CodeList.Names(41) = "Atanan" And ScheduleData.CodeList.Names(42) = "True" Then
				If ScheduleData.CodeList.Names(0) = ScheduleData.Assignments(sbek).Title Then
					ScheduleData.CodeList.Names(100 + dv_saat) = "True"
					' Writes the Kind total the caller has already raised, so the file count
					' matches memory after each placement.
					ScheduleData.CodeList.Names(201) = CStr(ScheduleData.Assignments(sbek).Kind)
					FilePut(1, ScheduleData.CodeList, kayit)
					Exit Do
				End If
			End If
			kayit = kayit + 1
		Loop 
		FileClose(1)
	End Sub

	Private Sub LessonAssignForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

	End Sub
End Class
